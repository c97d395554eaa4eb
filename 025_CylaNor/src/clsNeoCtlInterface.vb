''' <summary>
''' Runs one receive or send request through external command-line tools found under InstallFolder
''' and writes its outcome onto the NeoCtlInfo object handed to the constructor. NeoRun is the entry
''' point. On Windows XP it first waits for a conime process. It then validates the request in
''' checkNeoCtlInfo, dispatches by ProcessType to RunReceive (0, 1, 10, 11) or RunSend (2, 12), and
''' tallies per-file results in setProccessEnd. Both paths empty DataFileFolder, load the user's
''' settings through NeoSetting into the shared NeoSetInfo, run the communication tool through
''' NeoCommandRun and may run the converter through AnyTran. Tool exit codes become result codes;
''' setErrorMsg overwrites RS_SystemErrorMsg and clears success, while getLogFileInfoComm and
''' getLogFileInfoFlow append the log tool's error rows to RS_NeoErrorMessage.
''' </summary>
Public Class clsNeoCtlInterface

    '''<summary>
    ''' 操作対象IT2通信制御情報
    '''</summary>
    Private NeoCtlInfo As clsNeoCtlInfo

    '''<summary>
    ''' 操作対象NEo可変情報
    '''</summary>
    Private NeoSetInfo As clsNeoSetInfo

    ''' <summary>
    ''' Wraps the NeoSetInfo instance built in the constructor. getNeoSettingInfo is called before
    ''' definitions are read back from NeoSetInfo, and copyCommINfoWork2SettingFromUser and
    ''' deleteCommInfoWork2Setting bracket each run of the communication tool for PR_User.
    ''' </summary>
    Private NeoSetting As clsNeoSetInterface

    ''' <summary>
    ''' Supplies, through getProcError, the ProcessType-specific prefix that setErrorMsg puts in
    ''' front of every error message.
    ''' </summary>
    Private NeoMessage As clsMessage

    '''<summary>
    ''' ログ出力オブジェクト
    '''</summary>
    Private LOG As clsLogger
    ''' <summary>
    ''' These three executables are resolved against InstallFolder: the communication tool by
    ''' getNeoCommunicationCommand, the converter by AnyTran and the log extractor by
    ''' getNeoLogCommand.
    ''' </summary>
    Const CommunicationCommand As String = "NeoJxClient.exe"                '通信コマンド
    Const FlowCommand As String = "NeoAfp.exe"                                      '変換コマンド
    Const LogCommand As String = "NeoAfpInfo.exe"                                   'ログ取得コマンド
    ''' <summary>
    ''' Both log names are passed to the log tool as output paths inside DataFileFolder; only
    ''' OperationFile is read back and parsed as XML. RunReceive and RunSend empty DataFileFolder at
    ''' their start, so logs from a previous request do not survive.
    ''' </summary>
    Const ExecuteFile As String = "LOGexecute.log"                              '通信ログ
    Const OperationFile As String = "LOGoperation.log"                      '操作ログ
    ''' <summary>
    ''' NeoRun returns this constant when the conime wait gives up or checkNeoCtlInfo fails.
    ''' </summary>
    Const RTN_SYS_PARAM_ERROR As Integer = 201                        'システムエラー
    ''' <summary>
    ''' Combined with InstallFolder without normalising. For an install folder of D:\App\Neo the
    ''' batch path is D:\App\Neo\..\bin2\NeoStart.bat, which is a bin2 folder beside the install
    ''' folder.
    ''' </summary>
    Const NeoBat As String = "..\bin2\NeoStart.bat"

    ''' <summary> Neo連携通信制御クラス
    ''' 	[Function_Members...............................................]
    ''' 制御の実行
    ''' 	[Match_Resources.................................................]
    ''' 	</summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraNeoCtl As clsNeoCtlInfo)

        '通信制御情報を自身のメンバ変数に格納する
        NeoCtlInfo = paraNeoCtl
        ' NeoSetInfo receives only the install folder and system name here. RunReceive and RunSend
        ' call NeoSetting.getNeoSettingInfo and then read definitions from NeoSetInfo, so
        ' NeoSetting must be built around this same instance; replacing either object alone would
        ' break that pairing.
        NeoSetInfo = New clsNeoSetInfo
        NeoSetInfo.InstallFolder = NeoCtlInfo.InstallFolder
        NeoSetInfo.SystemName = NeoCtlInfo.SystemName
        NeoSetting = New clsNeoSetInterface(NeoSetInfo)


        '自身のログ出力オブジェクトのインスタンスを生成
        LOG = New clsLogger
        'Neoメッセージオブジェクト生成
        NeoMessage = New clsMessage()
    End Sub

    ''' <summary> Neo連携通信制御クラス canEleの場合及び詳細ログを出したい場合のコンストラクタ
    ''' 	[Function_Members...............................................]
    ''' 制御の実行
    ''' 	[Match_Resources.................................................]
    ''' 	</summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraNeoCtl As clsNeoCtlInfo, ByVal logDefFile As String)
        ' Runs the single-argument constructor first, so NeoSetInfo, NeoSetting and NeoMessage are
        ' built the same way. The default clsLogger created there is then replaced by one
        ' configured from logDefFile.
        Call Me.New(paraNeoCtl)

        '自身のログ出力オブジェクトのインスタンスを生成
        LOG = New clsLogger(logDefFile)

    End Sub

    ''' <summary> Neo連携通信制御クラスの制御を実行
    ''' 	[Function_Members...............................................]
    ''' Neoへの制御を実行し、結果をメイン処理に返却する
    ''' 	[Match_Resources.................................................]
    ''' 	</summary>
    ''' <returns>制御結果 0：正常終了、0以外：異常終了</returns>
    ''' <remarks></remarks>
    Public Function NeoRun() As Integer
        ' Receives the result of the ProcessType branch; it keeps its default 0 when the chosen
        ' branch does not assign it.
        Dim RecuProcResult As Integer

        Try
            ' Attempt counter for the conime wait. It starts at 1 and rises after each failed
            ' check, and the abort test runs after the batch launch. If conime never appears, the
            ' batch is therefore started 13 times (counter 1 to 13) with a 5-second sleep after
            ' each, roughly 65 seconds plus batch run time, before NeoRun gives up.
            Dim intConimeCnt As Integer = 1

            LOG.out(clsLogger.DEBUG, "----------------------------------------------")
            LOG.out(clsLogger.DEBUG, "*****  ACMSlite Neo called *******")
            ' Stamped before any check, so the early exits, which set RS_ProcEndDate themselves,
            ' still report both a start and an end time.
            NeoCtlInfo.RS_ProcStartDate = Now


            '2011/3 WindowShel32中に発生するWindowsXP注意点（x64対応）
            LOG.out(clsLogger.DEBUG, "*****  conime.exe ProcessCheck Start  *******")
            'WindowsXP環境の場合 conime.exeプロセス確認
            If checkWinXP() = True Then
                ' Leaves the loop as soon as a conime process is found. Otherwise it launches the
                ' batch, sleeps, and checks the attempt limit before counting up.
                Do
                    ' GetProcessesByName compares names without the .exe extension, so this first
                    ' test is the one that normally matches; the second test uses the full file
                    ' name.
                    If System.Diagnostics.Process.GetProcessesByName("conime").Length >= 1 Then
                        LOG.out(clsLogger.DEBUG, "⇒conimeプロセスあり")
                        Exit Do
                    ElseIf System.Diagnostics.Process.GetProcessesByName("conime.exe").Length >= 1 Then
                        LOG.out(clsLogger.DEBUG, "⇒conime.exeプロセスあり")
                        Exit Do
                    Else

                        LOG.out(clsLogger.DEBUG, "*****  conime.exe ProcessCheck NG！ ⇒NeoStart.bat起動【" & intConimeCnt & "回目】 *******")
                        'プロセスなし
                        '事象が微妙なので、WindowもIterator処理＆SW_HIDEではなく普通にコールする方が良さそう
                        Shell(System.IO.Path.Combine(NeoCtlInfo.InstallFolder, NeoBat), AppWinStyle.Hide, True)

                        System.Threading.Thread.Sleep(5000)

                    End If
                    ' Reached only when neither name matched on this pass, because a match leaves
                    ' the loop first. Once the counter passes 12, the request stops with result
                    ' code 99799 and the error text set below.
                    If intConimeCnt > 12 Then
                        LOG.out(clsLogger.DEBUG, "⇒conime.exeProcess起動不可のため、通信処理強制終了")
                        NeoCtlInfo.RS_ProcEndDate = Now
                        NeoCtlInfo.RS_ResultCode = "99799"
                        ' For send types 2 and 12, the retry advice is appended to
                        ' RS_SystemErrorMsg. For every other type the advice goes into
                        ' RS_NeoErrorMessage, and RS_SystemErrorMsg keeps only the first sentence.
                        Select Case NeoCtlInfo.ProcessType
                            Case 2, 12
                                NeoCtlInfo.RS_SystemErrorMsg = "Microsoft WindowsXPにてエラーが発生したため、通信処理を停止しました" & vbCrLf & vbCrLf & "再度、通信処理を開始してください" & vbCrLf & "※繰返し通信処理を開始することにより、正常に通信処理が行える場合があります"
                            Case Else
                                NeoCtlInfo.RS_SystemErrorMsg = "Microsoft WindowsXPにてエラーが発生したため、通信処理を停止しました"
                                NeoCtlInfo.RS_NeoErrorMessage = "再度、通信処理を開始してください" & vbCrLf & "※繰返し通信処理を開始することにより、正常に通信処理が行える場合があります"
                        End Select
                        ' Returning here skips checkNeoCtlInfo and setProccessEnd, so the file
                        ' counts in NeoCtlInfo are left as they were.
                        NeoRun = RTN_SYS_PARAM_ERROR
                        Exit Function
                    End If
                    intConimeCnt = intConimeCnt + 1
                Loop
                LOG.out(clsLogger.DEBUG, "*****  conime.exe ProcessCheck OK！  *******")
            End If

            ' Echoes the request's key settings when the logger's level equals 32; the same test
            ' guards the count dump at the end.
            If LOG.SYS_LOG_REVEL = 32 Then
                LOG.out(clsLogger.DEBUG, ">>>> InstallFolder  >>> " + NeoCtlInfo.InstallFolder)
                LOG.out(clsLogger.DEBUG, ">>>> DataFileFolder >>> " + NeoCtlInfo.DataFileFolder)
                LOG.out(clsLogger.DEBUG, ">>>> ProcessType    >>> " + CStr(NeoCtlInfo.ProcessType))
                LOG.out(clsLogger.DEBUG, ">>>> SystemName     >>> " + NeoCtlInfo.SystemName)
            End If

            LOG.out(clsLogger.DEBUG, "*****  PRIVANOLiteNeo Contoroller ParamCheck!! START *******")

            '制御情報の妥当性チェック
            If checkNeoCtlInfo() = False Then
                ' checkNeoCtlInfo has already set RS_SystemErrorMsg and success through
                ' setErrorMsg. Only the end time and result code are added here before returning
                ' 201 without tallying files.
                NeoCtlInfo.RS_ProcEndDate = Now

                NeoCtlInfo.RS_ResultCode = "90699"
                NeoRun = RTN_SYS_PARAM_ERROR
                Exit Function
            End If
            LOG.out(clsLogger.DEBUG, "*****  PRIVANOLiteNeo Contoroller ParamCheck!!  END  *******")

            '接続タイプにより処理を実行
            Select Case NeoCtlInfo.ProcessType
                '接続タイプが全受信要求の場合→->PRIVANOLiteNeo全受信処理実行
                Case 0, 1, 10, 11
                    '制御にユーザ項目を格納
                    NeoCtlInfo.NeoUser = NeoCtlInfo.SystemName + "_" + NeoCtlInfo.PR_User

                    ' NeoUser was just composed from SystemName, an underscore and PR_User, so
                    ' system "SYS" and user "u01" give "SYS_u01". That value is what the
                    ' communication tool receives as -User, while PR_User alone keys the
                    ' NeoSetting calls.
                    LOG.out(clsLogger.DEBUG, "*****  PRIVANOLiteNeo ReceiveProccess START *******")
                    RecuProcResult = RunReceive()
                    LOG.out(clsLogger.DEBUG, "*****  PRIVANOLiteNeo ReceiveProccess  END  *******")

                    '接続タイプが送信要求の場合→PRIVANOLiteNeo全送信処理実行
                Case 2, 12
                    '制御にユーザ項目を格納
                    NeoCtlInfo.NeoUser = NeoCtlInfo.SystemName + "_" + NeoCtlInfo.PR_User
                    LOG.out(clsLogger.DEBUG, "*****  PRIVANOLiteNeo SendProccess START *******")
                    RecuProcResult = RunSend()
                    LOG.out(clsLogger.DEBUG, "*****  PRIVANOLiteNeo SendProccess  END  *******")

                    '接続タイプがAny変換要求の場合→PRIVANOLiteNeoAny変換処理実行
                Case 3
                    LOG.out(clsLogger.DEBUG, "*****  PRIVANOLiteNeo AnyTransProccess START *******")
                    LOG.out(clsLogger.DEBUG, "*****  PRIVANOLiteNeo AnyTransProccess  END  *******")

            End Select
            ' Runs for every ProcessType that passed validation. It recomputes all file counts
            ' from NeoCtlInfo.fileResultAryLst, overwriting any counts RunReceive zeroed, and
            ' stamps RS_ProcEndDate.
            setProccessEnd()

            LOG.out(clsLogger.DEBUG, "*****  ACMSlite Neo End EndCode = [" & RecuProcResult & "] *****")
            If LOG.SYS_LOG_REVEL = 32 Then
                LOG.out(clsLogger.DEBUG, ">>>> ProcFileCount  >>>" & NeoCtlInfo.RS_ProcFileCount)
                LOG.out(clsLogger.DEBUG, ">>>> OKFileCount   >>>" & NeoCtlInfo.RS_OKFileCount)
                LOG.out(clsLogger.DEBUG, ">>>> AnyFileCount  >>>" & NeoCtlInfo.RS_AnyFileCount)
                LOG.out(clsLogger.DEBUG, ">>>> CommFileCount >>>" & NeoCtlInfo.RS_CommFileCount)
                LOG.out(clsLogger.DEBUG, ">>>> ProcEndDate   >>>" & NeoCtlInfo.RS_ProcEndDate)
            End If
            LOG.out(clsLogger.DEBUG, "----------------------------------------------")

            ' The value is whatever the chosen branch returned: a tool exit code, an internal code
            ' such as 202 to 206 or 255, or 0 when no branch assigned it.
            Return RecuProcResult

        Catch ex As Exception
            ' Any exception that escapes, such as one from setProccessEnd or from the Shell call
            ' in the conime wait, reaches the caller as a NeoCtlException built from the original
            ' message text.
            Throw New NeoCtlException("Neo連携想定外エラー" & "：" & ex.Message)
        End Try

    End Function

#Region "メインのPRIVATE関数"

    '''<summary>
    '''	通信制御情報の妥当性チェック
    '''</summary>
    '''<returns>妥当性チェック結果</returns>
    '''<remarks>
    ''' </remarks>
    Private Function checkNeoCtlInfo() As Boolean

        ' Checks run in a fixed order: NeoCtlInfo itself, InstallFolder, the installation check,
        ' SystemName, then the fields required by ProcessType. The first failure returns False and
        ' leaves its message in RS_SystemErrorMsg.
        Try
            '通信制御情報がセットされているかをチェック
            If IsNothing(NeoCtlInfo) Then
                setErrorMsg("Neo連携情報が設定されていない状態で起動要求されています")
                Return False
            End If

            'インストールディレクトリの設定があるか
            If NeoCtlInfo.InstallFolder = String.Empty Then
                setErrorMsg("Neo連携情報の設定が不足しています。インストールディレクトリ項目は必須です")
                Return False
            End If

            'インストールディレクトリの設定が正常かをチェック
            If NeoSetting.checkNeoInstall <> 0 Then
                ' Any non-zero result from checkNeoInstall counts as a missing installation. This
                ' check runs only after InstallFolder is known to be non-empty.
                setErrorMsg("Neo連携情報の設定に異常があります。指定したインストールディレクトリにACMSliteNeoが存在しません")
                Return False
            End If

            'システム名の設定があるか
            If NeoCtlInfo.SystemName = String.Empty Then
                setErrorMsg("Neo連携情報の設定が不足しています。外部システム名項目は必須です")
                Return False
            End If

            '接続タイプの設定が正常かをチェック
            Select Case NeoCtlInfo.ProcessType
                '全受信要求時の必須項目チェック
                Case 0, 10
                    ' Required fields by type: 0 and 10 need PR_User; 1 and 11 also need
                    ' PR_RecvDataID; 2 and 12 need PR_User, PR_SendDataID and PR_SendDataFile; 3
                    ' needs PR_TransID and PR_TransFile but not PR_User.
                    If NeoCtlInfo.PR_User = String.Empty Then
                        setErrorMsg("Neo連携情報の設定が不足しています。全受信要求はユーザ項目は必須です")
                        Return False
                    End If

                    'データ種指定受信要求時の必須項目チェック
                Case 1, 11
                    If NeoCtlInfo.PR_User = String.Empty Then
                        setErrorMsg("Neo連携情報の設定が不足しています。データ種指定受信要求はユーザ項目は必須です")
                        Return False
                    End If
                    If NeoCtlInfo.PR_RecvDataID = String.Empty Then
                        setErrorMsg("Neo連携情報の設定が不足しています。データ種指定受信要求は受信データID項目は必須です")
                        Return False
                    End If

                    '送信要求時の必須項目チェック
                Case 2, 12
                    If NeoCtlInfo.PR_User = String.Empty Then
                        setErrorMsg("Neo連携情報の設定が不足しています。送信要求はユーザ項目は必須です")
                        Return False
                    End If

                    If NeoCtlInfo.PR_SendDataID = String.Empty Then
                        setErrorMsg("Neo連携情報の設定が不足しています。送信要求は送信データID項目は必須です")
                        Return False
                    End If

                    If NeoCtlInfo.PR_SendDataFile = String.Empty Then
                        setErrorMsg("Neo連携情報の設定が不足しています。送信要求は送信データファイル名項目は必須です")
                        Return False
                    End If

                    'Any変換後送信要求時の必須項目チェック
                Case 3
                    If NeoCtlInfo.PR_TransID = String.Empty Then
                        setErrorMsg("Neo連携情報の設定が不足しています。Any変換要求はTransID項目は必須です")
                        Return False
                    End If
                    If NeoCtlInfo.PR_TransFile = String.Empty Then
                        setErrorMsg("Neo連携情報の設定が不足しています。Any変換要求は変換ファイルパス項目は必須です")
                        Return False
                    End If

                ' Any other value, for example 4 or 13, is rejected, and its number is shown in
                ' the message.
                Case Else
                    '上記以外の場合、エラーメッセージをセットしてFalseを返却
                    setErrorMsg("Neo連携情報の設定に異常があります。処理タイプが不正です[" & NeoCtlInfo.ProcessType & "]")
                    Return False
            End Select

            LOG.out(clsLogger.DEBUG, "[checkNeoCtlInfo]paramCheck OK!!")

            'OKの場合Trueを返却
            Return True

        Catch ex As Exception
            ' An exception during the checks is reported through setErrorMsg and treated as a
            ' failed check, so NeoRun returns 201 instead of propagating it.
            setErrorMsg("Neo連携想定外エラー(Neo連携情報チェック)：" & ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Neo受信処理制御
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RunReceive() As Integer

        ' Receives data in three stages. First it clears the work and receive folders, then it
        ' runs the communication tool, then it walks the received files, converting those that
        ' have a flow definition and copying the rest into DataFileFolder. Results reach
        ' NeoCtlInfo per file through setFileResult and overall through RS_ResultCode,
        ' RS_SystemErrorMsg and success.
        Try
            'SettingInfo
            Dim NeoRecvRec As New clsNeoSetInfo.RECEIVE_DEFINE
            Dim NeoAnyDefineRec As New clsNeoSetInfo.FLOW_DEFINE

            Dim strCmd_Args As String
            Dim RecvProcRtn As Integer
            Dim RecvFileInfo As New clsNeoCtlInfo.FILE_RESULT
            Dim fileResultAryLst As New ArrayList
            Dim CommFileCount As Long = 0

            Dim CommStartDate, CommEndDate As DateTime
            Dim DataIdFileList As ArrayList
            Dim RecvDataID As String
            Dim AnyAfterFile As String

            Dim RecvInFileFolder As String
            Dim boolResult As Boolean = True
            Dim boolAnyError As Boolean = False
            Dim RecuProcResult As Integer
            LOG.out(clsLogger.PROCEDURE, "受信処理開始")

            'Receiveフォルダ内の既存ファイルの削除
            For Each delFile As String In System.IO.Directory.GetFiles(NeoCtlInfo.DataFileFolder)
                ' Directory.GetFiles lists only the top level, so subfolders of DataFileFolder are
                ' kept. Clearing removes previous outputs and log files, so later steps find only
                ' this run's files.
                LOG.out(clsLogger.DEBUG, "Bedore File DELL START !! delFile[" & delFile & "]")
                System.IO.File.Delete(delFile)
                LOG.out(clsLogger.DEBUG, "Bedore File DELL  END  !! delFile[" & delFile & "]")
            Next

            '接続タイプが全受信要求の場合ユーザIDを設定

            NeoSetting.getNeoSettingInfo(NeoCtlInfo.PR_User)
            ' Definitions are read from NeoSetInfo right after getNeoSettingInfo was called for
            ' PR_User. A missing or empty list ends the receive before any tool runs, with result
            ' code 92693 and return 206.
            DataIdFileList = NeoSetInfo.getReceiveDataIDAll()

            If IsNothing(DataIdFileList) OrElse DataIdFileList.Count = 0 Then
                setErrorMsg(vbCrLf & "通信設定がされていない可能性があります。" & vbCrLf & "再度通信設定を確認してください。")
                NeoCtlInfo.RS_ResultCode = "92693"
                Return 206

            End If

            ' Only the first data ID's definition is used here. The folder of its DataFileName
            ' becomes the place where received files are expected for every data ID.
            NeoRecvRec = NeoSetInfo.getReceiveDefine(DataIdFileList(0))

            '受信データを格納するフォルダを、先頭のデータ種別の格納されるべきフォルダとする
            RecvInFileFolder = System.IO.Path.GetDirectoryName(NeoRecvRec.DataFileName)
            LOG.out(clsLogger.DEBUG, "RecveDataFolder =[" & RecvInFileFolder & "]")

            ' Emptying the receive folder before the run is what lets every file found there
            ' afterwards be treated as received in this run. Files for other data IDs must land in
            ' this same folder to be seen.
            For Each delFile As String In System.IO.Directory.GetFiles(RecvInFileFolder)
                LOG.out(clsLogger.DEBUG, "Bedore File DELL START !! delFile[" & delFile & "]")
                System.IO.File.Delete(delFile)
                LOG.out(clsLogger.DEBUG, "Bedore File DELL  END  !! delFile[" & delFile & "]")
            Next

            'WorkINFO TO internal
            NeoSetting.copyCommINfoWork2SettingFromUser(NeoCtlInfo.PR_User)
            ' Types 0 and 10 request a box receive; the "DUMMY" data ID is never emitted because
            ' the BOX branch of makeNeoCommunicationCommandArgs adds no -File. Types 1 and 11
            ' receive the single PR_RecvDataID.
            Select Case NeoCtlInfo.ProcessType
                '全受信要求
                Case 0, 10
                    strCmd_Args = makeNeoCommunicationCommandArgs(NeoCtlInfo.NeoUser, "DUMMY", "BOX")

                Case 1, 11
                    strCmd_Args = makeNeoCommunicationCommandArgs(NeoCtlInfo.NeoUser, NeoCtlInfo.PR_RecvDataID, "RECV")

            End Select
            '2011/3追加 CommandStartTIME
            CommStartDate = Now

            ' CommStartDate and CommEndDate bracket this blocking call and are copied onto each
            ' FILE_RESULT built afterwards. The work settings copied for PR_User just before are
            ' deleted right after the call returns; an exception from NeoCommandRun goes to the
            ' Catch and skips that deletion.
            LOG.out(clsLogger.DEBUG, "START !! " & getNeoCommunicationCommand())
            RecvProcRtn = NeoCommandRun(getNeoCommunicationCommand(), strCmd_Args)
            LOG.out(clsLogger.DEBUG, "END   !! " & getNeoCommunicationCommand())
            LOG.out(clsLogger.DEBUG, "Return=[" & RecvProcRtn & "]")

            '2011/3追加 CommandEndTIME
            CommEndDate = Now

            '通信WorkINFO DELL
            NeoSetting.deleteCommInfoWork2Setting(NeoCtlInfo.PR_User)


            ' Two kinds of outcome continue to the transform loop: exit codes 0 and 1 with files,
            ' and exit code 2 with files. Every other outcome, including 0, 1 or 2 with no files,
            ' jumps to RecvEnd and skips the final status block.
            Select Case RecvProcRtn
                Case 0, 1
                    '正常 or 通信後異常
                    For Each evtFile As String In System.IO.Directory.GetFiles(RecvInFileFolder)
                        ' Each file gets a 1-based FileNo in GetFiles order and a data ID taken up
                        ' to the first dot of its name, so "INV.20.dat" yields "INV". InFile and
                        ' CommFile both hold the received path.
                        LOG.out(clsLogger.DEBUG, "ReceiveData File[" & evtFile & "]")

                        '受信データをRecvFileInfoに格納
                        CommFileCount += 1
                        RecvFileInfo = New clsNeoCtlInfo.FILE_RESULT

                        RecvFileInfo.FileNo = CommFileCount
                        RecvFileInfo.InFile = evtFile      '受信元ファイルパス
                        RecvFileInfo.CommStartDate = CommStartDate
                        RecvFileInfo.CommEndDate = CommEndDate
                        RecvFileInfo.CommFile = evtFile      '受信ファイルパス
                        RecvFileInfo.CommFileByte = New System.IO.FileInfo(evtFile).Length

                        RecvDataID = System.IO.Path.GetFileName(RecvFileInfo.CommFile).Split(".")(0)
                        RecvFileInfo.FileDataID = RecvDataID

                        RecvFileInfo.FileProcSuccess = True
                        fileResultAryLst.Add(RecvFileInfo)
                    Next

                    ' Exit code 0 or 1 with an empty folder is reported like exit code 7: zero
                    ' counts, a "no data" message, result code 22000 and success -1. RunReceive
                    ' then returns the exit code itself.
                    If CommFileCount = 0 Then
                        NeoCtlInfo.RS_CommFileCount = 0
                        NeoCtlInfo.RS_NGFileCount = 0
                        NeoCtlInfo.RS_ProcFileCount = 0
                        NeoCtlInfo.RS_SystemErrorMsg = "受信データはありませんでした"
                        NeoCtlInfo.success = -1
                        NeoCtlInfo.RS_ResultCode = "22000"
                        GoTo RecvEnd

                    End If

                    ' Exit code 1 with files keeps the files for conversion. It also marks the
                    ' overall result as partial and appends the log tool's error rows to
                    ' RS_NeoErrorMessage.
                    If RecvProcRtn <> 0 Then
                        boolResult = False
                        '通信後異常の場合
                        getLogFileInfoComm()
                    End If

                ' Exit code 2 still harvests whatever files arrived, with the same per-file fields
                ' as above; commErrFlg records whether at least one was found.
                Case 2
                    setErrorMsg("（通信エラー：通信エラー）")
                    NeoCtlInfo.RS_ResultCode = "92192"
                    Dim commErrFlg As Boolean
                    commErrFlg = False
                    For Each evtFile As String In System.IO.Directory.GetFiles(RecvInFileFolder)
                        LOG.out(clsLogger.DEBUG, "ReceiveData File[" & evtFile & "]")

                        '受信データをRecvFileInfoに格納
                        CommFileCount += 1
                        RecvFileInfo = New clsNeoCtlInfo.FILE_RESULT

                        RecvFileInfo.FileNo = CommFileCount
                        RecvFileInfo.InFile = evtFile      '受信元ファイルパス
                        RecvFileInfo.CommStartDate = CommStartDate
                        RecvFileInfo.CommEndDate = CommEndDate
                        RecvFileInfo.CommFile = evtFile      '受信ファイルパス
                        RecvFileInfo.CommFileByte = New System.IO.FileInfo(evtFile).Length

                        RecvDataID = System.IO.Path.GetFileName(RecvFileInfo.CommFile).Split(".")(0)
                        RecvFileInfo.FileDataID = RecvDataID

                        RecvFileInfo.FileProcSuccess = True
                        fileResultAryLst.Add(RecvFileInfo)

                        commErrFlg = True

                    Next
                    ' The log tool runs for exit code 2 whether or not any files arrived.
                    getLogFileInfoComm()
                    boolResult = False
                    If commErrFlg = True Then
                        '2010.08.06 Added
                        '2010.07.09の［Window環境以外を採用する案]
                        'について、通信中障害発生時、受信できていないデータが残っている可能性がある為、
                        '下記警告ダイアログを表示させる
                        RecuProcResult = 2  '変数、typoしていたので数値ベタ書き
                        ' MsgBox blocks the caller until the user closes it. CreateErrFile then
                        ' writes an empty marker file under the conf folder.
                        MsgBox("通信時にエラーが発生しました。" & vbCrLf & _
                               "受信できていないデータが残っている可能性がありますので、" & vbCrLf & _
                               "サポートデスクまでご連絡ください。", vbCritical + vbOKOnly, "重要")
                        CreateErrFile()

                        '2010.08.06 Addded End.
                        '受信できていないデータがある場合は、通信中障害発生と一緒に成功件数にカウントされないよう0件で格納
                        CommFileCount += 1
                        ' The placeholder takes the next FileNo with empty paths, zero bytes and
                        ' FileProcSuccess False. The transform loop skips entries whose
                        ' FileProcSuccess is False, so the placeholder never reaches setFileResult
                        ' there.
                        RecvFileInfo = New clsNeoCtlInfo.FILE_RESULT
                        RecvFileInfo.FileNo = CommFileCount
                        RecvFileInfo.InFile = ""     '受信元ファイルパス
                        RecvFileInfo.CommStartDate = CommStartDate
                        RecvFileInfo.CommEndDate = CommEndDate
                        RecvFileInfo.CommFile = ""     '受信ファイルパス
                        RecvFileInfo.CommFileByte = 0
                        RecvFileInfo.FileProcSuccess = False
                        fileResultAryLst.Add(RecvFileInfo)

                    Else
                        ' Exit code 2 with no files ends here with result code 92192, and
                        ' RunReceive returns 2 from RecvProcRtn.
                        GoTo RecvEnd
                    End If
                ' Codes 3 to 6 each set their own result code and jump to RecvEnd. setErrorMsg has
                ' already set success to 0, and RunReceive returns the exit code.
                Case 3
                    '制御が、パラメタエラーって...
                    setErrorMsg("（通信エラー：パラメタエラー）")
                    NeoCtlInfo.RS_ResultCode = "92193"
                    GoTo RecvEnd


                Case 4
                    setErrorMsg("（通信エラー：多重起動）")
                    NeoCtlInfo.RS_ResultCode = "92194"
                    GoTo RecvEnd

                Case 5
                    setErrorMsg("（通信エラー：通信処理前エラー）")
                    NeoCtlInfo.RS_ResultCode = "92195"
                    GoTo RecvEnd


                Case 6
                    setErrorMsg("（通信エラー：キャンセル）")
                    NeoCtlInfo.RS_ResultCode = "92196"
                    GoTo RecvEnd

                ' Exit code 7 sets the same fields as a 0 or 1 that delivered no files, so both
                ' count as a successful empty receive.
                Case 7
                    NeoCtlInfo.RS_CommFileCount = 0
                    NeoCtlInfo.RS_NGFileCount = 0
                    NeoCtlInfo.RS_ProcFileCount = 0
                    NeoCtlInfo.RS_SystemErrorMsg = "受信データはありませんでした"
                    NeoCtlInfo.success = -1
                    NeoCtlInfo.RS_ResultCode = "22000"
                    GoTo RecvEnd

                ' Unlisted exit codes also pull the log tool's error rows before jumping to
                ' RecvEnd.
                Case Else
                    setErrorMsg("（通信エラー：その他）")
                    NeoCtlInfo.RS_ResultCode = "94197"
                    getLogFileInfoComm()
                    GoTo RecvEnd

            End Select

            'PostProcessing(Transform)

            'Receiveフォルダ内にいるFILEを抜き出し
            LOG.out(clsLogger.PROCEDURE, "受信トランスレート処理開始")
            ' Loops over the results collected above. Entries whose FileProcSuccess is False on
            ' entry, such as the exit-code-2 placeholder, are skipped entirely.
            For Each RecvFileInfo In fileResultAryLst

                'コミュがコケていない場合
                If RecvFileInfo.FileProcSuccess = True Then
                    ' Each file looks up the receive definition for its own data ID, unlike the
                    ' folder choice, which used only the first ID.
                    RecvDataID = System.IO.Path.GetFileName(RecvFileInfo.CommFile).Split(".")(0)
                    NeoRecvRec = NeoSetInfo.getReceiveDefine(RecvDataID)

                    'ファイルの実名DataID
                    RecvFileInfo.FileDataID = RecvDataID


                    ' The branches are tested in order. Types 10 and 11 never convert; otherwise a
                    ' missing DocumentType marks the file failed, an empty BMSversion means no
                    ' conversion, and anything else is converted. The first three cases leave
                    ' AnyProcFlg False, so the file is still copied below even when it was marked
                    ' failed.
                    If NeoCtlInfo.ProcessType = 10 Or NeoCtlInfo.ProcessType = 11 Then    'default Setting
                        '全受信の場合は変換しない
                        RecvFileInfo.AnyProcFlg = False
                        '2011/3 第2書庫入力を受け付けないBMSに対応

                    ElseIf NeoRecvRec.DocumentType = "" Then
                        '第二書庫NEOに投入されたになにか想定外の文書種が入ってきた場合。
                        boolResult = False
                        RecvFileInfo.AnyProcFlg = False   'Noth Transform
                        RecvFileInfo.FileProcSuccess = False
                        setErrorMsg("（Neo連携処理にて受信したデータIDの定義が見つかりませんでした。）")

                        '2011/3high_end Neo-ACMSバージョンなし。
                    ElseIf NeoRecvRec.BMSversion = "" Then  'no Trans
                        RecvFileInfo.AnyProcFlg = False

                    Else
                        '●Any処理

                        RecvFileInfo.AnyProcFlg = True

                        LOG.out(clsLogger.DEBUG, ">>>>  AnyTrans File       >>> " + RecvFileInfo.CommFile)


                        '共通のユーザ定義の実行。実行前にユーティリィで実行前IF取得
                        Dim FlowID As String '　なんかトラフィックでキーがわけわかんなくなっちゃってるので一回書き直し
                        ' With SystemName "SYS", data ID "INV" and BMSversion "V3" the flow ID is
                        ' "SYS_INV_V3"; RunSend builds its flow ID the same way.
                        FlowID = NeoCtlInfo.SystemName + "_" + RecvDataID + "_" + NeoRecvRec.BMSversion

                        RecvFileInfo.AnyBeforeFile = RecvFileInfo.CommFile

                        ' Prefixing FileNo keeps output names distinct even if two files with one
                        ' data ID get the same millisecond timestamp. For example, FileNo 3 and ID
                        ' "INV" give DataFileFolder\3_<17-digit timestamp>.INV.wk.trn.
                        AnyAfterFile = System.IO.Path.Combine(NeoCtlInfo.DataFileFolder, CStr(RecvFileInfo.FileNo) & "_" & getProcTmpFileName(RecvDataID)) + ".trn"
                        RecvFileInfo.AnyAfterFile = AnyAfterFile

                        NeoAnyDefineRec = NeoSetInfo.getFlowDefine(FlowID)

                        ' An empty FlowName means no flow definition was found, and the file is
                        ' marked failed without running the converter. AnyProcFlg is already True
                        ' at this point, so the file is not copied either.
                        If NeoAnyDefineRec.FlowName = "" Then
                            setErrorMsg("Neo連携要求受信データＩＤがNeo変換定義に登録されていません")
                            RecvFileInfo.AnySuccess = False
                            RecvFileInfo.FileProcSuccess = False
                            boolResult = False
                        Else

                            If LOG.SYS_LOG_REVEL = 32 Then
                                LOG.out(clsLogger.DEBUG, ">>>> AnyName    >>> " + NeoAnyDefineRec.FlowName)
                                LOG.out(clsLogger.DEBUG, ">>>> AnyFilePath    >>> " + NeoAnyDefineRec.AnyFilePath)
                            End If


                            ' AnyTran's return code picks a per-file result code. Each non-zero
                            ' code sets boolAnyError, which keeps the final block from assigning
                            ' RS_ResultCode. A 251 from an exception inside AnyTran falls to Case
                            ' Else.
                            Dim AnyProcRtn As Integer = AnyTran(RecvFileInfo, FlowID)
                            Select Case AnyProcRtn
                                Case 0
                                    '正常時
                                    RecvFileInfo.NeoResultCode = "22001"
                                    RecvFileInfo.FileProcSuccess = True
                                    RecvFileInfo.OutFile = RecvFileInfo.AnyAfterFile

                                Case 1
                                    '変換後エラー
                                    boolAnyError = True
                                    RecvFileInfo.NeoResultCode = "99291"
                                    RecvFileInfo.ErrorMessage = "Any変換処理でエラーが発生しています（Anyエラー：通信後エラー）"
                                    RecvFileInfo.FileProcSuccess = False
                                    setErrorMsg("（Anyエラー：通信後エラー）")
                                Case 2
                                    '変換前エラー
                                    boolAnyError = True
                                    RecvFileInfo.NeoResultCode = "99292"
                                    RecvFileInfo.ErrorMessage = "Any変換処理でエラーが発生しています（Anyエラー：通信エラー）"
                                    RecvFileInfo.FileProcSuccess = False
                                    setErrorMsg("（Anyエラー：通信エラー）")
                                Case 3
                                    'パラメタエラー
                                    boolAnyError = True
                                    RecvFileInfo.NeoResultCode = "99293"
                                    RecvFileInfo.ErrorMessage = "Any変換処理でエラーが発生しています（Anyエラー：パラメタエラー）"
                                    RecvFileInfo.FileProcSuccess = False
                                    setErrorMsg("（Anyエラー：パラメタエラー）")
                                Case 4
                                    '多重起動
                                    boolAnyError = True
                                    RecvFileInfo.NeoResultCode = "99294"
                                    RecvFileInfo.ErrorMessage = "Any変換処理でエラーが発生しています（Anyエラー：多重起動エラー）"
                                    RecvFileInfo.FileProcSuccess = False
                                    setErrorMsg("（Anyエラー：多重起動エラー）")
                                Case 5
                                    'Anyエラー
                                    boolAnyError = True
                                    RecvFileInfo.NeoResultCode = "99295"
                                    RecvFileInfo.ErrorMessage = "Any変換処理でエラーが発生しています（Anyエラー：Anyエラー）"
                                    RecvFileInfo.FileProcSuccess = False
                                    setErrorMsg("（Anyエラー）")
                                    ' For converter code 5, the log tool runs in flow mode and
                                    ' appends its error rows to RS_NeoErrorMessage. Every
                                    ' converter failure also overwrites RS_SystemErrorMsg through
                                    ' setErrorMsg, so only the last failing file's text remains
                                    ' there.
                                    getLogFileInfoFlow()
                                Case 6
                                    '通信キャンセル
                                    boolAnyError = True
                                    RecvFileInfo.NeoResultCode = "99296"
                                    RecvFileInfo.ErrorMessage = "Any変換処理でエラーが発生しています（Anyエラー：キャンセル）"
                                    RecvFileInfo.FileProcSuccess = False
                                    setErrorMsg("（Anyエラー：キャンセル）")
                                Case Else
                                    'その他
                                    boolAnyError = True
                                    RecvFileInfo.NeoResultCode = "99297"
                                    RecvFileInfo.ErrorMessage = "Any変換処理でエラーが発生しています（Anyエラー：その他）"
                                    RecvFileInfo.FileProcSuccess = False
                                    setErrorMsg("（Anyエラー：その他）")
                            End Select

                        End If


                    End If

                    ' Files not handed to the converter are copied to DataFileFolder as
                    ' <FileNo>_<original name>.com, overwriting any existing file, and that copy
                    ' becomes OutFile. For example, FileNo 2 and "INV.dat" give 2_INV.dat.com.
                    If RecvFileInfo.AnyProcFlg = False Then
                        '非変換データはcom->After
                        AnyAfterFile = System.IO.Path.Combine(NeoCtlInfo.DataFileFolder, CStr(RecvFileInfo.FileNo) & "_" & System.IO.Path.GetFileName(RecvFileInfo.CommFile)) + ".com"

                        System.IO.File.Copy(RecvFileInfo.CommFile, AnyAfterFile, True)
                        RecvFileInfo.OutFile = AnyAfterFile

                        LOG.out(clsLogger.DEBUG, ">>>> Not AnyTrans File copy   >>> " + RecvFileInfo.CommFile)
                    End If

                    'FileResult
                    NeoCtlInfo.setFileResult(RecvFileInfo)

                End If

            Next

            ' Every entry that entered the loop with FileProcSuccess True was passed to
            ' setFileResult, including those the transform then marked failed.
            LOG.out(clsLogger.PROCEDURE, "受信トランスレート処理終了")

            ' With no converter error and no earlier failure, the result is 22001 with success -1.
            ' With no converter error but boolResult False, the result is 52199, and the
            ' partial-error text is prefixed to the current RS_SystemErrorMsg. Trace: exit code 2
            ' with files sets 92192 and boolResult False, so clean conversions then end the
            ' receive as 52199.
            If boolAnyError = False Then
                If boolResult = True Then
                    NeoCtlInfo.RS_ResultCode = "22001"
                    NeoCtlInfo.RS_SystemErrorMsg = "受信処理が正常に完了しました。"
                    NeoCtlInfo.success = -1
                Else
                    NeoCtlInfo.RS_ResultCode = "52199"
                    NeoCtlInfo.RS_SystemErrorMsg = "受信処理にて一部の処理でエラー発生しています。" & NeoCtlInfo.RS_SystemErrorMsg
                    NeoCtlInfo.success = 0
                End If
            Else
                ' A converter error only clears success, and RS_ResultCode keeps its earlier value
                ' (92192 after exit code 2). The per-file result codes carry the detail.
                NeoCtlInfo.success = 0
            End If


' Early exits jump here and skip the final status block, keeping the result code they set
' themselves.
RecvEnd:
            LOG.out(clsLogger.PROCEDURE, "受信処理終了")

            ' RecuProcResult is non-zero only in the exit-code-2 path with files. Otherwise
            ' this returns the communication tool's exit code held in RecvProcRtn.
            If RecuProcResult <> 0 Then
                Return RecuProcResult
            Else
                Return RecvProcRtn
            End If

        Catch ex As Exception
            '例外エラー
            setErrorMsg("受信処理にて例外エラーが発生しました。（" & ex.Message & ")")
            ' Any exception inside ends the receive with 255 and the exception text in
            ' RS_SystemErrorMsg. This includes a failed file delete or copy, and exceptions
            ' rethrown from NeoCommandRun or the log readers.
            Return 255
        End Try

    End Function

    ''' <summary>
    ''' Neo送信処理制御
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RunSend() As Integer

        ' Sends a single file: it is copied into DataFileFolder, optionally converted, then passed
        ' to the communication tool. One FILE_RESULT is filled and recorded through setFileResult
        ' at MethodEnd, except on the early returns 202, 203 and 204.
        Try

            Dim strWorkFile As String
            Dim strCmd_Args As String
            Dim CommEndDate As DateTime
            Dim SendProcRtn As Integer
            Dim SendFileInfo As New clsNeoCtlInfo.FILE_RESULT

            Dim NeoSendRec As New clsNeoSetInfo.SEND_DEFINE
            Dim NeoAnyDefineRec As New clsNeoSetInfo.FLOW_DEFINE

            Dim strFlowID As String
            Dim lngFileByte As Long


            '送信対象チェック
            LOG.out(clsLogger.PROCEDURE, "送信処理開始")

            'CHECK 送信ファイルの存在チェック
            If System.IO.File.Exists(NeoCtlInfo.PR_SendDataFile) = False Then
                ' Checked before DataFileFolder is emptied, so a missing source file leaves
                ' earlier work files in place.
                setErrorMsg("送信対象ファイルが存在しません")
                NeoCtlInfo.RS_ResultCode = "94791"
                Return 202
            End If

            'AnyTransフォルダ
            Dim delFile As String
            ' Empties DataFileFolder so that the work copy and any later log files are the only
            ' files there.
            For Each delFile In System.IO.Directory.GetFiles(NeoCtlInfo.DataFileFolder)
                LOG.out(clsLogger.DEBUG, "Bedore File DELL START !! delFile[" & delFile & "]")
                System.IO.File.Delete(delFile)
                LOG.out(clsLogger.DEBUG, "Bedore File DELL  END  !! delFile[" & delFile & "]")
            Next
            ' The work name is a timestamp plus the data ID, for example <17-digit
            ' timestamp>.ORD.wk for ID "ORD". The converter and the communication tool then read
            ' this copy, not PR_SendDataFile.
            strWorkFile = System.IO.Path.Combine(NeoCtlInfo.DataFileFolder, getProcTmpFileName(NeoCtlInfo.PR_SendDataID))
            LOG.out(clsLogger.DEBUG, "File Copy START !! SendFile[" & NeoCtlInfo.PR_SendDataFile & "] >> workFolder[" & strWorkFile & "]")
            System.IO.File.Copy(NeoCtlInfo.PR_SendDataFile, strWorkFile, True)
            LOG.out(clsLogger.DEBUG, "File Copy OK !! SendFile[" & NeoCtlInfo.PR_SendDataFile & "] >> workFolder[" & strWorkFile & "]")

            '2011/03/04 添付データ作成対応
            SendFileInfo.InFile = NeoCtlInfo.PR_SendDataFile
            LOG.out(clsLogger.DEBUG, "GET Neo SettingInfo Comm START !! USER_ID[" & NeoCtlInfo.PR_User & "]")
            '送信つぴっちに必要な情報をNEO_COMINFO_SETTINGING取得
            NeoSetting.getNeoSettingInfo(NeoCtlInfo.PR_User)
            LOG.out(clsLogger.DEBUG, "GET Neo SettingInfo File  START !! DATA_ID[" & NeoCtlInfo.PR_SendDataID & "]")
            ' The definition is read from NeoSetInfo after getNeoSettingInfo was called for
            ' PR_User. An empty DocumentType means the data ID is not configured, and the send
            ' returns 203 with result code 94691.
            NeoSendRec = NeoSetInfo.getSendDefine(NeoCtlInfo.PR_SendDataID)


            If NeoSendRec.DocumentType = "" Then
                '第二書庫NEOに投入されたになにか想定外の文書種が入ってきた場合。
                setErrorMsg("Neo連携要求データＩＤがNeo設定情報に登録されていません")
                NeoCtlInfo.RS_ResultCode = "94691"
                Return 203
            End If

            If LOG.SYS_LOG_REVEL = 32 Then
                LOG.out(clsLogger.DEBUG, ">>>> SendDataID    >>> " + NeoSendRec.SendDataID)
                LOG.out(clsLogger.DEBUG, ">>>> FormatType    >>> " + NeoSendRec.FormatType)
                LOG.out(clsLogger.DEBUG, ">>>> DocumentType  >>> " + NeoSendRec.DocumentType)
                LOG.out(clsLogger.DEBUG, ">>>> BMSversion    >>> " + NeoSendRec.BMSversion)
            End If

            ' Conversion happens only for ProcessType 2 with a non-empty BMSversion; type 12
            ' always sends the raw copy. The converter writes to the work name plus ".01", and
            ' that converted file becomes the one sent.
            If NeoCtlInfo.ProcessType = 2 And NeoSendRec.BMSversion <> String.Empty Then
                LOG.out(clsLogger.PROCEDURE, "送信トランスレート処理開始")


                strFlowID = NeoCtlInfo.SystemName + "_" + NeoCtlInfo.PR_SendDataID + "_" + NeoSendRec.BMSversion
                SendFileInfo.AnyBeforeFile = strWorkFile
                strWorkFile = strWorkFile + ".01"
                SendFileInfo.AnyAfterFile = strWorkFile

                NeoAnyDefineRec = NeoSetInfo.getFlowDefine(strFlowID)
                ' A missing flow definition returns 204 before the converter or the communication
                ' tool runs, and no FILE_RESULT is recorded.
                If NeoAnyDefineRec.FlowName = "" Then
                    setErrorMsg("Neo連携要求送信データＩＤがNeo変換定義に登録されていません")
                    NeoCtlInfo.RS_ResultCode = "94692"
                    Return 204
                End If


                If LOG.SYS_LOG_REVEL = 32 Then
                    LOG.out(clsLogger.DEBUG, ">>>> AnyName    >>> " + NeoAnyDefineRec.FlowName)
                    LOG.out(clsLogger.DEBUG, ">>>> AnyFilePath    >>> " + NeoAnyDefineRec.AnyFilePath)
                End If

                ' SendProcRtn first holds the converter's code. On failure, the jump to MethodEnd
                ' records the FILE_RESULT and returns that converter code without copying work
                ' settings or running the communication tool.
                SendProcRtn = AnyTran(SendFileInfo, strFlowID)

                If SendProcRtn = 0 Then
                    SendFileInfo.FileProcSuccess = True
                Else
                    SendFileInfo.FileProcSuccess = False
                    setErrorMsg("送信処理にてエラーが発生しました。（Anyエラー）")
                    LOG.out(2, "送信処理にてエラーが発生しました。（Anyエラー）")
                    GoTo MethodEnd
                End If

                LOG.out(clsLogger.PROCEDURE, "送信トランスレート処理終了")
            Else
                LOG.out(clsLogger.PROCEDURE, "送信トランスレートなし")
                SendFileInfo.AnyProcFlg = False
            End If

            LOG.out(clsLogger.PROCEDURE, "送信通信処理開始")

            ' Measures the file that will be sent, converted or raw, before the tool runs. The
            ' size is recorded only on exit code 0.
            lngFileByte = New System.IO.FileInfo(strWorkFile).Length

            'userDefine to internal
            NeoSetting.copyCommINfoWork2SettingFromUser(NeoCtlInfo.PR_User)

            'TransResultSet
            SendFileInfo.CommFile = strWorkFile
            'DATAID
            '送信通信ひっちふぁいせっと
            LOG.out(clsLogger.DEBUG, "Make Neo Command Args START!! USER_ID[" & NeoCtlInfo.NeoUser & "] DataID[" & NeoCtlInfo.PR_SendDataID & "]")
            ' For user "SYS_u01", ID "ORD" and work path P, the arguments read -User SYS_u01,
            ' -File ORD, -SendOrReceive Send and -SendDataFileName with P in double quotes,
            ' followed by the trace and exclusive-control switches.
            strCmd_Args = makeNeoCommunicationCommandArgs(NeoCtlInfo.NeoUser, NeoCtlInfo.PR_SendDataID, "SEND", strWorkFile)
            LOG.out(clsLogger.DEBUG, "Make Neo Command Args  END!! CMG_ARGS[" & strCmd_Args & "] ")
            '発信処理
            SendFileInfo.CommStartDate = Now
            LOG.out(clsLogger.DEBUG, "START !! " & getNeoCommunicationCommand())
            ' As in RunReceive, the work settings copied just before are deleted right after this
            ' call returns; an exception here goes to the Catch and skips the deletion.
            SendProcRtn = NeoCommandRun(getNeoCommunicationCommand(), strCmd_Args)
            LOG.out(clsLogger.DEBUG, "END   !! " & getNeoCommunicationCommand())
            LOG.out(clsLogger.DEBUG, "Return=[" & SendProcRtn & "]")

            CommEndDate = Now

            SendFileInfo.CommEndDate = CommEndDate
            SendFileInfo.FileDataID = NeoCtlInfo.PR_SendDataID

            '通信WorkINFO DELL
            NeoSetting.deleteCommInfoWork2Setting(NeoCtlInfo.PR_User)

            '送信処理fileへ代入
            Select Case SendProcRtn
                ' Only exit code 0 sets success to -1, records the byte count and sets OutFile.
                ' Every failure records zero bytes, so setProccessEnd's CommFileCount counts only
                ' delivered files. Codes 1, 2, 5 and unlisted codes also pull the log tool's error
                ' rows.
                Case 0
                    '正常終了
                    NeoCtlInfo.success = -1
                    SendFileInfo.CommFileByte = lngFileByte
                    SendFileInfo.FileProcSuccess = True
                    SendFileInfo.OutFile = strWorkFile
                    NeoCtlInfo.RS_ResultCode = "24000"

                Case 1
                    '通信後エラー
                    SendFileInfo.FileProcSuccess = False
                    SendFileInfo.CommFileByte = 0
                    setErrorMsg("（通信エラー：通信処理後エラー）")
                    NeoCtlInfo.RS_ResultCode = "94191"
                    getLogFileInfoComm()

                Case 2
                    '通信エラー
                    SendFileInfo.FileProcSuccess = False
                    SendFileInfo.CommFileByte = 0
                    setErrorMsg("（通信エラー：通信エラー）")
                    NeoCtlInfo.RS_ResultCode = "94192"
                    getLogFileInfoComm()

                Case 3
                    'パラメタエラー
                    SendFileInfo.FileProcSuccess = False
                    SendFileInfo.CommFileByte = 0
                    setErrorMsg("（通信エラー：パラメタエラー）")
                    NeoCtlInfo.RS_ResultCode = "94193"

                Case 4
                    '多重起動
                    SendFileInfo.FileProcSuccess = False
                    SendFileInfo.CommFileByte = 0
                    setErrorMsg("（通信エラー：多重起動）")
                    NeoCtlInfo.RS_ResultCode = "94194"

                Case 5
                    '通信前エラー
                    SendFileInfo.FileProcSuccess = False
                    SendFileInfo.CommFileByte = 0
                    setErrorMsg("（通信エラー：通信処理前エラー）")
                    NeoCtlInfo.RS_ResultCode = "94195"
                    getLogFileInfoComm()

                Case 6
                    '通信キャンセル
                    SendFileInfo.FileProcSuccess = False
                    SendFileInfo.CommFileByte = 0
                    setErrorMsg("（通信エラー：キャンセル）")
                    NeoCtlInfo.RS_ResultCode = "94196"

                Case Else
                    'その他
                    SendFileInfo.FileProcSuccess = False
                    SendFileInfo.CommFileByte = 0
                    NeoCtlInfo.RS_ResultCode = "94197"
                    setErrorMsg("（通信エラー：その他）")
                    getLogFileInfoComm()

            End Select

' Reached by falling through the Select or by the converter-failure jump. In both cases the single
' FILE_RESULT is recorded and SendProcRtn is returned.
MethodEnd:
            LOG.out(clsLogger.DEBUG, ">>>>  NeoMEssage   >>> " + NeoCtlInfo.RS_NeoErrorMessage)
            NeoCtlInfo.setFileResult(SendFileInfo)
            LOG.out(clsLogger.PROCEDURE, "送信通信処理終了")
            Return SendProcRtn

        Catch ex As Exception
            '例外エラー
            setErrorMsg("送信処理にて例外エラーが発生しました。（" & ex.Message & ")")
            ' Exceptions end the send with 255, for example a failed copy, a missing work file
            ' when measuring its size, or an exception rethrown by NeoCommandRun.
            Return 255
        End Try


    End Function

    ''' <summary>
    ''' Any変換処理制御
    ''' </summary>
    ''' <param name="FileResult"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RunAnyTrans(ByRef FileResult As clsNeoCtlInfo.FILE_RESULT) As Integer

        ' Converts PR_TransFile and uses PR_TransID directly as the flow ID, unlike the receive
        ' and send paths, which compose the ID from SystemName, data ID and BMSversion. Output
        ' goes to a timestamped .wk file in DataFileFolder.
        Try


            Dim AnyProcRtn As Integer

            LOG.out(clsLogger.PROCEDURE, "Any変換処理開始")

            ' For PR_TransID "T1" the output is DataFileFolder\<17-digit timestamp>.T1.wk.
            FileResult.AnyAfterFile = System.IO.Path.Combine(NeoCtlInfo.DataFileFolder, getProcTmpFileName(NeoCtlInfo.PR_TransID))
            FileResult.AnyBeforeFile = NeoCtlInfo.PR_TransFile

            AnyProcRtn = AnyTran(FileResult, NeoCtlInfo.PR_TransID)
            ' Code 0 leaves FileProcSuccess as the caller set it. Other codes set it False and
            ' overwrite RS_SystemErrorMsg, and code 5 also appends the log tool's flow-mode error
            ' rows.
            Select Case AnyProcRtn

                Case 0
                    '正常終了

                Case 1
                    '変換後エラー

                    FileResult.FileProcSuccess = False
                    setErrorMsg("（Anyエラー：通信後エラー）")
                Case 2
                    '通信前エラー
                    FileResult.FileProcSuccess = False
                    setErrorMsg("（Anyエラー：通信後エラー）")
                Case 3
                    FileResult.FileProcSuccess = False
                    setErrorMsg("（Anyエラー：通信後エラー）")
                Case 4
                    'パラメタエラー
                    FileResult.FileProcSuccess = False
                    setErrorMsg("（Anyエラー：パラメタエラー）")
                Case 5
                    'Anyエラー
                    FileResult.FileProcSuccess = False
                    setErrorMsg("（Anyエラー）")
                    getLogFileInfoFlow()
                Case 6
                    '通信キャンセル
                    FileResult.FileProcSuccess = False
                    setErrorMsg("（Anyエラー：キャンセル）")
                Case Else
                    'その他
                    FileResult.FileProcSuccess = False
                    setErrorMsg("（Anyエラー：パラメタエラー）")


            End Select
            LOG.out(clsLogger.PROCEDURE, "Any変換処理終了")
            ' The converter code is returned unchanged; 255 means an exception in this method.
            Return AnyProcRtn

        Catch ex As Exception
            '例外エラー
            setErrorMsg("変換処理にて例外エラーが発生しました。（" & ex.Message & ")")
            Return 255

        End Try
    End Function

#End Region

    ''' <summary>
    ''' Neo連携処理_Any変換処理実行
    ''' </summary>
    ''' <param name="ResultFileInfo"></param>
    ''' <param name="FlowID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AnyTran(ByRef ResultFileInfo As clsNeoCtlInfo.FILE_RESULT, ByVal FlowID As String) As Integer

        ' Runs the converter once and stamps AnyStartDate, AnyEndDate and AnySuccess on the
        ' FILE_RESULT passed by reference. AnySuccess is what setProccessEnd counts as a converted
        ' file.
        Try
            ' Any変換処理開始
            ResultFileInfo.AnyStartDate = Now
            ' Set before the run, so the caller sees AnyProcFlg True even when the converter fails
            ' or throws.
            ResultFileInfo.AnyProcFlg = True

            '起動引数の作成
            Dim cmd As String = System.IO.Path.Combine(NeoCtlInfo.InstallFolder, FlowCommand)
            ' With flow "SYS_INV_V3", the arguments read -Flow SYS_INV_V3, then -InFile and
            ' -OutFile with their paths in double quotes, then -ExclusiveControl wait. The quotes
            ' let the paths contain spaces; the flow ID is not quoted.
            Dim args As String = " -Flow " & FlowID & " -InFile """ & ResultFileInfo.AnyBeforeFile & """  -OutFile """ & ResultFileInfo.AnyAfterFile & """ -ExclusiveControl wait "
            Dim intAnyRtnCode As Integer

            'Any変換処理実行
            intAnyRtnCode = NeoCommandRun(cmd, args)

            ' Only exit code 0 counts as success; any non-zero code is returned for the caller's
            ' own mapping.
            If intAnyRtnCode = 0 Then
                '戻り値が0=正常終了の場合、
                ResultFileInfo.AnySuccess = True
            Else
                ResultFileInfo.AnySuccess = False
            End If
            ResultFileInfo.AnyEndDate = Now

            Return intAnyRtnCode

        Catch ex As Exception
            '例外エラー

            ResultFileInfo.AnySuccess = False
            ResultFileInfo.ErrorMessage = ex.Message
            ResultFileInfo.AnyEndDate = Now
            ' A failure inside, such as one rethrown by NeoCommandRun when the converter cannot
            ' start, becomes 251 with the exception text in ErrorMessage instead of propagating.
            Return 251

        End Try

    End Function

    ''' <summary>
    ''' Neo外部インクルード処理実行
    ''' </summary>
    ''' <param name="strCommand"></param>
    ''' <param name="strArgs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function NeoCommandRun(ByVal strCommand As String, ByVal strArgs As String) As Integer

        ' Starts an external program with the given argument string, blocks until it exits and
        ' returns its exit code. Every tool run in this class goes through here.
        Try

            LOG.out(clsLogger.PROCEDURE, "ACMSliteNeo RUN:" & strCommand & strArgs)

            ' CreateNoWindow and a hidden window style keep the tool invisible; the full command
            ' line has already been logged.
            Dim myProcess As Process = System.Diagnostics.Process.Start( _
                        New ProcessStartInfo With {.CreateNoWindow = True, _
                                                           .FileName = strCommand, _
                                                           .Arguments = strArgs, _
                                                           .WindowStyle = ProcessWindowStyle.Hidden})
            ' WaitForExit without a timeout blocks the calling thread for as long as the tool
            ' runs.
            myProcess.WaitForExit()

            '終了コードを取得
            Dim ExCode As Integer = myProcess.ExitCode
            ' The exit code is read before Close, because Close releases the process information
            ' that ExitCode needs.
            myProcess.Close()
            LOG.out(clsLogger.PROCEDURE, "ACMSliteNeo RUN: Return[" & ExCode.ToString() & "]")

            Return ExCode


        Catch ex As Exception
            LOG.out(1, "NeoCommandRun Exception:" & strCommand & strArgs)
            LOG.out(1, "   ExceptionMessage" & ex.Message)
            ' The exception is logged with the command line and passed on. AnyTran turns it into
            ' 251, RunReceive and RunSend turn it into 255, and the log readers log and rethrow
            ' it.
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Neo外部インクルード通信処理実行コマンドフルパス生成処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getNeoCommunicationCommand() As String

        Try
            ' Path.Combine joins the install folder and the executable name, and Uri.LocalPath
            ' returns the result as a local file path. InstallFolder must be absolute, because a
            ' Uri built from a relative path throws UriFormatException.
            Return New Uri(System.IO.Path.Combine(NeoCtlInfo.InstallFolder, CommunicationCommand)).LocalPath
        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Neo外部インクルード通信処理引数作成処理
    ''' </summary>
    ''' <param name="User"></param>
    ''' <param name="DataID"></param>
    ''' <param name="RecvSendFlag"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function makeNeoCommunicationCommandArgs(ByVal User As String, ByVal DataID As String, ByVal RecvSendFlag As String, Optional ByVal SendDataFile As String = "") As String

        ' Collects the switches in a fixed order: -User, then the direction switches, then
        ' -IsTraceOn and -ExclusiveControl.
        Dim makeArgs As New ArrayList

        Try
            makeArgs.Add(" -User " + User)

            ' The flag is matched case-insensitively. An unrecognised flag adds no direction
            ' switches, so only -User, -IsTraceOn and -ExclusiveControl are emitted.
            Select Case RecvSendFlag.ToUpper
                Case "SEND"
                    makeArgs.Add(" -File " + DataID)
                    makeArgs.Add(" -SendOrReceive Send")
                    makeArgs.Add(" -SendDataFileName " + Chr(34) + SendDataFile + Chr(34))
                Case "RECV"
                    makeArgs.Add(" -File " + DataID)
                    makeArgs.Add(" -SendOrReceive Receive")
                Case "BOX"
                    makeArgs.Add(" -SendOrReceive BoxReceive")
            End Select

            ' Tracing is switched on only when the logger's level is exactly 16; level 32, used
            ' elsewhere for extra logging, leaves it off.
            If LOG.SYS_LOG_REVEL = 16 Then
                makeArgs.Add(" -IsTraceOn ON")
            Else
                makeArgs.Add(" -IsTraceOn OFF")
            End If
            makeArgs.Add(" -ExclusiveControl wait")

            ' Every token already starts with a space and the join adds another, so tokens are
            ' separated by two spaces. For user "SYS_u01" and "BOX" with tracing off, the result
            ' is "  -User SYS_u01  -SendOrReceive BoxReceive  -IsTraceOn OFF  -ExclusiveControl
            ' wait".
            Dim ArgsToken As String = ""
            For Each stToken As String In makeArgs
                ArgsToken += " " + stToken
            Next
            LOG.out(clsLogger.DEBUG, "NeoMakeCommand :" + ArgsToken)

            Return ArgsToken

        Catch ex As Exception
            LOG.out(1, "makeNeoCommunicationCommand Exception!!")
            LOG.out(1, "   ExceptionMessage" & ex.Message)
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Neo外部インクルード　ログ取得処理実行コマンドフルパス生成処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getNeoLogCommand() As String

        Try
            ' Resolved like getNeoCommunicationCommand, so InstallFolder must be absolute here
            ' too.
            Return New Uri(System.IO.Path.Combine(NeoCtlInfo.InstallFolder, LogCommand)).LocalPath
        Catch ex As Exception

            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Neo外部インクルード　ログ取得処理引数生成処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function makeNeoLogCommandArgs(ByVal FlowOrComm As String) As String

        ' Builds the log tool's arguments: a starter chosen by mode, then log mode with the
        ' execute and operation log paths in DataFileFolder, each in double quotes.
        Try
            Dim makeArgs As String

            Dim ExeFullPath As String = System.IO.Path.Combine(NeoCtlInfo.DataFileFolder, ExecuteFile)
            Dim OperatorFullPath As String = System.IO.Path.Combine(NeoCtlInfo.DataFileFolder, OperationFile)

            ' "FLOW" in any letter case selects the cmd starter used by getLogFileInfoFlow. Every
            ' other value, including the "JXC" passed by getLogFileInfoComm, selects jxc.
            Select Case FlowOrComm.ToUpper
                Case "FLOW"
                    makeArgs = " -Starter cmd "
                Case Else
                    makeArgs = " -Starter jxc "

            End Select
            ' -ExecuteFile is followed by a tab character rather than a space before its quoted
            ' path. With DataFileFolder D:\w the result is " -Starter jxc  -Mode log
            ' -ExecuteFile<tab>"D:\w\LOGexecute.log" -OperationFile "D:\w\LOGoperation.log" ".
            makeArgs = makeArgs + " -Mode log -ExecuteFile" & Chr(9) & """" + ExeFullPath + """" + " -OperationFile """ + OperatorFullPath + """" + " "

            LOG.out(clsLogger.DEBUG, "NeoMakeLogCommand :" & makeArgs)

            Return makeArgs

        Catch ex As Exception
            LOG.out(1, "makeNeoLogCommand Exception!!")
            LOG.out(1, "   ExceptionMessage" & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Neoログ情報取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getLogFileInfoFlow() As Integer

        ' Runs the log tool in flow mode after a converter failure and appends the resulting error
        ' rows to RS_NeoErrorMessage. The return code is informational, and the shown callers
        ' discard it.
        Try

            '起動引数の作成
            Dim OperatorDefLog As String = System.IO.Path.Combine(NeoCtlInfo.DataFileFolder, ExecuteFile)
            Dim FullPathOpeLog As String = System.IO.Path.Combine(NeoCtlInfo.DataFileFolder, OperationFile)

            Dim strLogCmd_Args As String
            Dim RecvProcRtn As Integer
            Dim NeoErrorLogAna As DataSet
            Dim results As DataRow()

            LOG.out(clsLogger.DEBUG, "Make Neo Command Args START!! ")
            strLogCmd_Args = makeNeoLogCommandArgs("FLOW")

            LOG.out(clsLogger.DEBUG, "Make Neo Command Args  END!! CMG_ARGS[" & strLogCmd_Args & "] ")

            LOG.out(clsLogger.DEBUG, "START !! " & getNeoLogCommand())
            '起動
            RecvProcRtn = NeoCommandRun(getNeoLogCommand(), strLogCmd_Args)
            LOG.out(clsLogger.DEBUG, "END   !! " & getNeoLogCommand())
            LOG.out(clsLogger.DEBUG, "Return=[" & RecvProcRtn & "]")

            'ログファイルの存在チェック
            Select Case RecvProcRtn
                ' Returns 21 when exit code 0 left no operation log and 22 when the log has no
                ' non-INFO rows; codes 3 and 8 are passed through. It returns 0 for other exit
                ' codes and also after appending rows, because that path reaches End Function
                ' without a Return and yields the Integer default.
                Case 0
                    'ログファイル取得

                    If System.IO.File.Exists(FullPathOpeLog) = False Then
                        Return 21
                    End If
                    NeoErrorLogAna = New DataSet
                    Dim logReaderSettings As New System.Xml.XmlReaderSettings
                    logReaderSettings.DtdProcessing = System.Xml.DtdProcessing.Parse
                    logReaderSettings.XmlResolver = Nothing
                    ' ReadXml infers tables from the operation log, and Tables(0) is the first
                    ' table it creates. An exception here is logged and rethrown to the caller's
                    ' Catch.
                    Using logReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(FullPathOpeLog, logReaderSettings)
                        NeoErrorLogAna.ReadXml(logReader)
                    End Using


                    ' Keeps rows whose STATUS is anything but INFO, sorted by LOGDATETIME
                    ' ascending, so messages appear in time order.
                    results = NeoErrorLogAna.Tables(0).Select("STATUS<>'INFO'", "LOGDATETIME")

                    'ERRORログが一件もない場合は復旧不能エラー
                    If results.Length = 0 Then
                        Return 22
                    End If

                    'Loopでエラー情報を格納
                    For Each row As DataRow In results
                        ' Appends with &=, so each call adds to earlier text; a receive where
                        ' several files fail conversion with code 5 collects the rows from each
                        ' call. Each row contributes its Message line and its Guidance line.
                        NeoCtlInfo.RS_NeoErrorMessage &= row("Message") & vbCrLf & row("Guidance") & vbCrLf
                    Next

                Case 3
                    'パラメタエラー
                    Return 3

                Case 8
                    'ログファイル無し
                    Return 8
                Case Else
                    Return 0

            End Select

        Catch ex As Exception
            LOG.out(1, "getLogFileInfoComm Exception!! ")
            LOG.out(1, "   ExceptionMessage" & ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Neoログ情報取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getLogFileInfoComm() As Integer

        ' Follows the same steps and return codes as getLogFileInfoFlow but with the jxc starter.
        ' It is called after communication-tool failures in RunReceive and RunSend.
        Try

            '起動引数の作成
            Dim OperatorDefLog As String = System.IO.Path.Combine(NeoCtlInfo.DataFileFolder, ExecuteFile)
            Dim FullPathOpeLog As String = System.IO.Path.Combine(NeoCtlInfo.DataFileFolder, OperationFile)

            Dim strLogCmd_Args As String
            Dim RecvProcRtn As Integer

            Dim NeoErrorLogAna As DataSet
            Dim results As DataRow()


            LOG.out(clsLogger.DEBUG, "Make Neo Command Args START!! ")
            strLogCmd_Args = makeNeoLogCommandArgs("JXC")

            LOG.out(clsLogger.DEBUG, "Make Neo Command Args  END!! CMG_ARGS[" & strLogCmd_Args & "] ")

            LOG.out(clsLogger.DEBUG, "START !! " & getNeoLogCommand())
            '起動
            RecvProcRtn = NeoCommandRun(getNeoLogCommand(), strLogCmd_Args)
            LOG.out(clsLogger.DEBUG, "END   !! " & getNeoLogCommand())
            LOG.out(clsLogger.DEBUG, "Return=[" & RecvProcRtn & "]")

            'ログファイルの存在チェック
            Select Case RecvProcRtn
                Case 0
                    'ログファイル取得

                    If System.IO.File.Exists(FullPathOpeLog) = False Then
                        Return 21
                    End If
                    NeoErrorLogAna = New DataSet
                    Dim logReaderSettings As New System.Xml.XmlReaderSettings
                    logReaderSettings.DtdProcessing = System.Xml.DtdProcessing.Parse
                    logReaderSettings.XmlResolver = Nothing
                    Using logReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(FullPathOpeLog, logReaderSettings)
                        NeoErrorLogAna.ReadXml(logReader)
                    End Using


                    ' Same filter and ordering as in getLogFileInfoFlow.
                    results = NeoErrorLogAna.Tables(0).Select("STATUS<>'INFO'", "LOGDATETIME")

                    'ERRORログが一件もない場合は復旧不能エラー
                    If results.Length = 0 Then
                        Return 22
                    End If

                    'Loopでエラー情報を格納
                    For Each row As DataRow In results
                        NeoCtlInfo.RS_NeoErrorMessage &= row("Message") & vbCrLf & row("Guidance") & vbCrLf
                    Next

                Case 3
                    'パラメタエラー
                    Return 3

                Case 8
                    'ログファイル無し
                    Return 8
                Case Else
                    Return 0

            End Select

        Catch ex As Exception
            LOG.out(1, "getLogFileInfoComm Exception!! ")
            LOG.out(1, "   ExceptionMessage" & ex.Message)
            Throw ex
        End Try
    End Function
#Region "Privateなくてもの"

    ''' <summary>エラーコード、メッセージセット処理</summary>
    ''' <param name="strErrorMsg">コードに対するメッセージ</param>
    ''' <remarks></remarks>
    Private Sub setErrorMsg(ByVal strErrorMsg As String)
        'Error Check
        Try
            ' When no control object exists, a new clsNeoCtlInfo is created so that the message
            ' assignment below has a target.
            If IsNothing(NeoCtlInfo) Then
                NeoCtlInfo = New clsNeoCtlInfo
            End If


            ' Overwrites rather than appends, so when several errors occur the last one wins; a
            ' receive where two files fail conversion ends with the second file's text. The prefix
            ' comes from NeoMessage for the current ProcessType.
            NeoCtlInfo.RS_SystemErrorMsg = NeoMessage.getProcError(NeoCtlInfo.ProcessType) & strErrorMsg
            ' Clearing success here is how every error path reports failure. success is set to -1
            ' only in the explicit success branches of RunReceive and RunSend.
            NeoCtlInfo.success = 0

            LOG.out(2, "[ErrorMsgSet]:" + strErrorMsg)

        Catch ex As Exception
            Throw New NeoCtlException("Neo連携想定外エラー(エラーメッセージ処理)：" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Neo連携終了時の設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setProccessEnd()

        ' Tallies the FILE_RESULT entries in NeoCtlInfo.fileResultAryLst into the RS_ counts and
        ' stamps RS_ProcEndDate.
        Dim lngAnyCount As Long = 0
        Dim lngComCount As Long = 0
        Dim lngDataCount As Long = 0
        Dim lngOKCount As Long = 0
        Dim lngNGCount As Long = 0

        Try

            ' A missing list is replaced with an empty one, so a request that recorded nothing
            ' ends with all counts at zero.
            If IsNothing(NeoCtlInfo.fileResultAryLst) Then
                NeoCtlInfo.fileResultAryLst = New ArrayList
            End If

            ' Each entry adds to the total and to exactly one of OK or NG, so ProcFileCount equals
            ' OKFileCount plus NGFileCount. For example, one entry with AnySuccess True, 120 bytes
            ' and success plus one with AnySuccess False, 0 bytes and failure give Proc 2, OK 1,
            ' NG 1, Any 1, Comm 1.
            For Each FileResult As clsNeoCtlInfo.FILE_RESULT In NeoCtlInfo.fileResultAryLst
                lngDataCount += 1

                If FileResult.AnySuccess Then
                    lngAnyCount += 1
                End If

                If FileResult.CommFileByte > 0 Then
                    lngComCount += 1
                End If
                If FileResult.FileProcSuccess Then
                    lngOKCount += 1
                Else
                    lngNGCount += 1
                End If
            Next

            NeoCtlInfo.RS_ProcFileCount = lngDataCount
            NeoCtlInfo.RS_OKFileCount = lngOKCount
            NeoCtlInfo.RS_NGFileCount = lngNGCount
            NeoCtlInfo.RS_AnyFileCount = lngAnyCount
            NeoCtlInfo.RS_CommFileCount = lngComCount
            NeoCtlInfo.RS_ProcEndDate = Now

        Catch ex As Exception
            Throw New NeoCtlException("Neo連携想定外エラー(Neo連携終了情報セット処理)：" & ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' 処理テンポラリファイル生成処理
    ''' </summary>
    ''' <param name="DataID">処理対象データID</param>
    ''' <returns>処理テンポラリファイル名</returns>
    ''' <remarks></remarks>
    Private Function getProcTmpFileName(ByVal DataID As String) As String

        Try
            ' Builds seventeen timestamp digits down to milliseconds, a dot, the data ID and
            ' ".wk", so ID "ORD" gives <17 digits>.ORD.wk. Two calls for one ID in the same
            ' millisecond produce the same name; RunReceive's FileNo prefix keeps its names apart
            ' in that case.
            Return Format(Now, "yyyyMMddhhmmssfff") + "." + DataID + ".wk"
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>WindowsXPかどうかチェック（conime.exeプロセスチェックの要否）</summary>
    ''' <returns>WindowsXPの場合True、WindowsXP以外（または例外発生）の場合False</returns>
    ''' <remarks></remarks>
    Private Function checkWinXP() As Boolean
        Try

            '2011/3
            'conime.exeハンドル数、ハンドル最大数とハンドル数0の場合の処理追加
            LOG.out(clsLogger.DEBUG, "*****  WindowsOS Check Start  *******")
            Dim sl As OperatingSystem = Environment.OSVersion
            ' Win32NT with version 5.1 identifies Windows XP, and only then does NeoRun run the
            ' conime wait.
            If sl.Platform = PlatformID.Win32NT AndAlso (sl.Version.Major = 5 And sl.Version.Minor = 1) Then
                LOG.out(clsLogger.DEBUG, "⇒WindowsXPなので、conime.exeプロセスチェック開始")
                Return True
            Else
                LOG.out(clsLogger.DEBUG, "⇒WindowsXP以外なので、conime.exeプロセスチェック必要なし")
                Return False
            End If
        Catch ex As Exception
            ' If the version cannot be read the method answers False, so NeoRun skips the conime
            ' wait and continues.
            LOG.out(clsLogger.DEBUG, "⇒WindowsOS Check Error …conime.exeプロセスのチェックを行わずに通常起動します")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates an empty COMM_ERR.err marker in the conf folder beside the program's folder,
    ''' replacing any existing one. It is called after the receive warning for exit code 2 with
    ''' files.
    ''' </summary>
    Private Function CreateErrFile() As Boolean

        Try
            'exeの場所を取得
            'conf\の下位フォルダにエラーファイルを作成
            Dim ekDir As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(getMyPath(), "..\conf\"))
            Dim errFilePath As String = String.Empty
            ' Trace: with the program in D:\App\bin, ekDir is D:\App\conf\. Its last backslash is
            ' the trailing one, so the substring keeps the whole path and the marker becomes
            ' D:\App\conf\COMM_ERR.err.
            Dim ekDirn As Integer = ekDir.LastIndexOf("\")
            errFilePath = System.IO.Path.Combine(ekDir.Substring(0, ekDirn + 1), "COMM_ERR.err")
            '同一名称のファイルが存在する場合、元のファイルを削除する
            If IO.File.Exists(errFilePath) Then
                ' Deleting first and then opening with append set to False leaves a fresh, empty
                ' marker.
                IO.File.Delete(errFilePath)
            End If
            'ファイル作成
            Dim errFile As New IO.StreamWriter(errFilePath, False, System.Text.Encoding.GetEncoding("shift_jis"))
            ' Nothing is written, so the file stays zero bytes, and only its existence carries the
            ' signal.
            errFile.Close()

            Return True
        Catch ex As Exception
            ' On failure the exception text is shown, then the same warning as in RunReceive. The
            ' function then ends without a Return and yields False.
            MsgBox(ex.Message, vbCritical)
            MsgBox("通信時にエラーが発生しました。" & vbCrLf & _
                   "受信できていないデータが残っている可能性がありますので、" & vbCrLf & _
                   "サポートデスクまでご連絡ください。", vbCritical + vbOKOnly, "重要")
        End Try
    End Function

    ''' <summary>ネオが入っている場所を取得する</summary>
    ''' <returns>親ディレクトリのフルパス</returns>
    ''' <remarks></remarks>
    Private Function getMyPath() As String
        Try
            ' GetParent of the calling assembly's file location gives the folder that contains it,
            ' and CreateErrFile resolves ..\conf\ from there.
            Return System.IO.Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly.Location).FullName
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
