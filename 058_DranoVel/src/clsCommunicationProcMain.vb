' Runs one send or receive over a configured protocol, and records each run in a history store
' when one was supplied. A caller builds the object, then calls initComm, which picks the protocol
' from the user's communication settings and builds the matching protocol object. After that it
' calls RecvCommunication or SendCommunication, and CommErrProc for recovery. Every step shares
' one clsCommunicationInfo: R_PROC_ERR_FLG is True on success and False on failure, and messages,
' end codes and per-file RESULT entries are filled in along the way. For the two PSTNC chain
' codes, a CommProcInfo.xml table is loaded at init and then drives output location, text-code
' replacement and the byte-level rewriting of newlines and the 0x1A end-of-file mark.
Imports IT2logger

Public Class clsCommunicationProcMain

    ''' <summary>
    ''' Logger tagged with CLASS_ID, used for the DEBUG trace of init, receive and send.
    ''' </summary>
    Private log As clsLogger
    Private Const CLASS_ID As String = "DranoVel"
    ''' <summary>
    ''' Reads the user's communication settings from the XML folder; initComm calls initCiDs and
    ''' initUcDs on it before asking which protocol is in use.
    ''' </summary>
    Private CommXml As clsCommXml
    ''' <summary>
    ''' State shared by every step and by the protocol objects, which get this same instance in
    ''' their constructors; it is also the value every public run method returns.
    ''' </summary>
    Private ComInfo As clsCommunicationInfo
    ''' <summary>
    ''' Created only when initComm runs to its end, and set to Nothing after each completed receive,
    ''' so a run that shows the in-process display depends on a preceding full initComm.
    ''' </summary>
    Private DispThread As clsThreadDisplay
    ''' <summary>
    ''' True only after the history-enabled constructor; every history write is guarded by it,
    ''' because HistoryObj is otherwise Nothing.
    ''' </summary>
    Private blnHistoryRecFlg As Boolean = False
    Private HistoryObj As IT2History.clsRegistHistory
    ''' <summary>
    ''' Both are resolved in the constructor to absolute folders two levels above the XML folder;
    ''' the external-display path uses them for the RunCom marker file and the display program.
    ''' </summary>
    Private WkDir As String
    Private BinDir As String


    ''' <summary>
    ''' At most one of these three is created, by initComm, according to P_PROTOCOL; the matching
    ''' receive and send wrappers check it for Nothing first.
    ''' </summary>
    Private CommPrivano As clsCommunicatoinACMSlite
    Private CommJXC As clsCommunicationJXC
    Private CommNeo As clsCommunicationPRIVANONeo

    ''' <summary>
    ''' Each constant starts with a backslash because it is appended to a folder path with &amp;
    ''' rather than joined with Path.Combine.
    ''' </summary>
    Private Const NonDisplayFile As String = "\NonDisplay.xml"
    Private Const NewDisplayFile As String = "\NewDisplay.xml"
    Private Const RunCom As String = "\RunCom"
    Private Const NewDispExe As String = "\IT2newDisp.exe"

    ''' <summary>
    ''' Builds the shared info object and the settings reader from the XML folder, with history
    ''' recording off. Example: an XML folder of D:\root\a\xml gives WkDir D:\root\wk and BinDir
    ''' D:\root\bin2, because GetFullPath collapses the two .. steps.
    ''' </summary>
    Public Sub New(ByVal paraXmlDir As String, ByVal paraChainCode As String, ByVal paraUserCode As String)

        log = New clsLogger(CLASS_ID)

        ComInfo = New clsCommunicationInfo
        ComInfo.P_XML_DIR = paraXmlDir
        ComInfo.P_CHAIN_CODE = paraChainCode
        ComInfo.P_USER_CODE = paraUserCode

        CommXml = New clsCommXml(ComInfo.P_XML_DIR, ComInfo.P_USER_CODE)

        Me.WkDir = System.IO.Path.GetFullPath(System.IO.Path.Combine(paraXmlDir, "..\..\wk"))
        Me.BinDir = System.IO.Path.GetFullPath(System.IO.Path.Combine(paraXmlDir, "..\..\bin2"))

    End Sub

    ''' <summary>
    ''' Adds chain and user names and turns on history recording through the given database control,
    ''' so each later row carries chain and user code and name. The short constructor runs first, so
    ''' ComInfo, CommXml and the folders exist before the names are set.
    ''' </summary>
    Public Sub New(ByVal paraXmlDir As String, _
                    ByVal paraChainCode As String, _
                    ByVal paraChainName As String, _
                    ByVal paraUserCode As String, _
                    ByVal paraUserName As String, _
                    ByRef paraHistoryDBctl As TelteVik.clsdbctl)


        Me.New(paraXmlDir, paraChainCode, paraUserCode)

        ComInfo.P_CHAIN_NAME = paraChainName
        ComInfo.P_USER_NAME = paraUserName
        blnHistoryRecFlg = True

        HistoryObj = New IT2History.clsRegistHistory(paraHistoryDBctl)
        HistoryObj.setChainInfo(ComInfo.P_CHAIN_CODE, ComInfo.P_CHAIN_NAME)
        HistoryObj.setUserInfo(ComInfo.P_USER_CODE, ComInfo.P_USER_NAME)

    End Sub


#Region "初期化処理"
    ''' <summary>
    ''' Prepares a run and returns ComInfo, with R_PROC_ERR_FLG True when the run is ready. The flag
    ''' is reset to True first and every failure clears it, so callers must test it rather than wait
    ''' for an exception. Only failures other than CommunicationException escape, wrapped in a new
    ''' Exception. Any RcvSnd value other than SND means receive.
    ''' </summary>
    Public Function initComm(ByVal RcvSnd As String, _
                                strDataKind As String) As clsCommunicationInfo

        Try
            log.DEBUG("[INIT_COMM]:初期化開始")

            ComInfo.R_PROC_ERR_FLG = True
            ComInfo.R_PROC_ERR_MSG = ""

            ComInfo.R_PROC_START_DATE = Now

            If RcvSnd = "SND" Then
                ComInfo.P_RCV_SND = "SND"
            Else
                ComInfo.P_RCV_SND = "RCV"
            End If

            ' Both settings tables are reloaded on each call. initUcDs returning False means the
            ' user has no communication settings, which ends the run before any protocol object is
            ' made.
            CommXml.initCiDs()

            If CommXml.initUcDs() = False Then
                '通信設定なし
                ComInfo.R_PROC_ERR_MSG = "通信設定が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                ' Failure rows written by initComm put 2 in the fourth argument for send and 1 for
                ' receive; the same split recurs in every branch below.
                If blnHistoryRecFlg = True Then
                    If ComInfo.P_RCV_SND = "SND" Then
                        HistoryObj.registCommunicationHistoryNotDBE("設定なし", Now, Now, 2, "", 0, "", 0, "99909", 9, -1)
                    Else
                        HistoryObj.registCommunicationHistoryNotDBE("設定なし", Now, Now, 1, "", 0, "", 0, "99909", 9, -1)
                    End If
                End If
                Return ComInfo
            End If

            ' An empty protocol name is handled like missing settings.
            ComInfo.P_PROTOCOL = CommXml.getUserUseProtocol()

            If ComInfo.P_PROTOCOL = String.Empty Then
                '通信設定なし
                ComInfo.R_PROC_ERR_MSG = "通信設定が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                If blnHistoryRecFlg = True Then
                    If ComInfo.P_RCV_SND = "SND" Then
                        HistoryObj.registCommunicationHistoryNotDBE("設定なし", Now, Now, 2, "", 0, "", 0, "99909", 9, -1)
                    Else
                        HistoryObj.registCommunicationHistoryNotDBE("設定なし", Now, Now, 1, "", 0, "", 0, "99909", 9, -1)
                    End If
                End If
                Return ComInfo
            End If

            ' The two PSTNC chain codes also need a matching row in CommProcInfo.xml.
            ' initPSTNCcommFileInfo sets the message and clears the flag itself, so this branch
            ' only writes history and returns. When the check passes, control goes on to the
            ' protocol switch like any other chain.
            If ComInfo.P_CHAIN_CODE = "0000000000001" OrElse ComInfo.P_CHAIN_CODE = "0000000000002" Then
                'ＰＳＴＮＣ　汎用通信の場合、PSTNC1/2通信にて送受信はできないため
                'NEO通信初期化にて設定を行う
                ComInfo.P_DATA_KIND = strDataKind
                If initPSTNCcommFileInfo() = False Then
                    If blnHistoryRecFlg = True Then
                        If ComInfo.P_RCV_SND = "SND" Then
                            HistoryObj.registCommunicationHistoryNotDBE("JX_NEO", Now, Now, 2, "", 0, "", 0, "99909", 9, -1)
                        Else
                            HistoryObj.registCommunicationHistoryNotDBE("JX_NEO", Now, Now, 1, "", 0, "", 0, "99909", 9, -1)
                        End If
                    End If
                    Return ComInfo
                End If
            End If


            ' P_DATA_KIND must be set before the protocol objects are built, since they receive
            ' ComInfo and the send wrappers pass P_DATA_KIND on.
            ComInfo.P_DATA_KIND = strDataKind
            ' FILE needs no object, and a name not listed here creates nothing and is rejected
            ' later by the receive and send switches. A nonzero init code does not stop the
            ' method: the display object is still created and ComInfo is returned with the flag
            ' cleared.
            Select Case ComInfo.P_PROTOCOL
                Case "JX_PRIVANO"
                    CommPrivano = New clsCommunicatoinACMSlite(ComInfo)
                    Dim ret As Integer = CommPrivano.initPrivano()
                    ' A nonzero init return writes a history row and clears R_PROC_ERR_FLG.
                    If ret <> 0 Then
                        ComInfo.R_PROC_ERR_FLG = False
                        If blnHistoryRecFlg = True Then
                            If ComInfo.P_RCV_SND = "SND" Then
                                HistoryObj.registCommunicationHistoryNotDBE("JX_PRIVANO", Now, Now, 2, "", 0, "", 0, ret, 9, -1)
                            Else
                                HistoryObj.registCommunicationHistoryNotDBE("JX_PRIVANO", Now, Now, 1, "", 0, "", 0, ret, 9, -1)
                            End If
                        End If
                    End If

                Case "JX_ARGO"
                    CommJXC = New clsCommunicationJXC(ComInfo)
                    Dim ret As Integer = CommJXC.initJxc()
                    If ret <> 0 Then
                        ComInfo.R_PROC_ERR_FLG = False
                        If blnHistoryRecFlg = True Then
                            If ComInfo.P_RCV_SND = "SND" Then
                                HistoryObj.registCommunicationHistoryNotDBE("JX_ARGO", Now, Now, 2, "", 0, "", 0, ret, 9, -1)
                            Else
                                HistoryObj.registCommunicationHistoryNotDBE("JX_ARGO", Now, Now, 1, "", 0, "", 0, ret, 9, -1)
                            End If
                        End If
                    End If
                Case "JX_NEO"
                    CommNeo = New clsCommunicationPRIVANONeo(ComInfo)
                    Dim ret As Integer = CommNeo.initNeo()
                    If ret <> 0 Then
                        ComInfo.R_PROC_ERR_FLG = False
                        If blnHistoryRecFlg = True Then
                            If ComInfo.P_RCV_SND = "SND" Then
                                HistoryObj.registCommunicationHistoryNotDBE("JX_NEO", Now, Now, 2, "", 0, "", 0, ret, 9, -1)
                            Else
                                HistoryObj.registCommunicationHistoryNotDBE("JX_NEO", Now, Now, 1, "", 0, "", 0, ret, 9, -1)
                            End If
                        End If
                    End If
                Case "FILE"

            End Select

            ' Reached on every path that did not return early, including a protocol init that
            ' returned nonzero.
            DispThread = New clsThreadDisplay("quateRen/AE 通信中")

            log.DEBUG("[INIT_COMM]:初期化終了")

            Return ComInfo

        Catch ce As CommunicationException

            '２００９年９月１６日
            ComInfo.R_PROC_ERR_MSG = ce.Message
            ComInfo.R_PROC_ERR_FLG = False

            Try
                If blnHistoryRecFlg = True Then
                    HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, Now, Now, 0, "", 0, "", 0, "9999", 9, -1)
                End If
            Catch ex As Exception
                MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
            End Try

            Return ComInfo


        Catch ex As Exception

            '２００９年９月１６日
            Try
                If blnHistoryRecFlg = True Then
                    HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, Now, Now, 0, "", 0, "", 0, "9999", 9, -1)
                End If
            Catch err As Exception
                MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
            End Try
            Throw New System.Exception("通信の初期化失敗：" & ex.Message & vbCrLf & ex.StackTrace)

        End Try

    End Function

#End Region

    ''' <summary>
    ''' Creates an empty file at FilePath, truncating one that exists, and closes it at once through
    ''' Using. Any IO error, such as a missing wk folder, is swallowed, so the run goes on without
    ''' the marker.
    ''' </summary>
    Private Sub createRunFile(ByVal FilePath As String)
        Try
            Using fs As System.IO.FileStream = System.IO.File.Create(FilePath)
            End Using

        Catch ex As Exception
        End Try

    End Sub


#Region "受信処理"
    ''' <summary>
    ''' Runs one receive over the protocol chosen by initComm and writes history rows from the
    ''' results. dispFlg asks for a progress display, which the conf folder can override. Protocol
    ''' failures come back through R_PROC_ERR_FLG; exceptions outside the protocol call are logged
    ''' to history and rethrown.
    ''' </summary>
    Public Function RecvCommunication(Optional dispFlg As Boolean = False) As clsCommunicationInfo

        ' True selects the in-process display thread; False selects the external display program,
        ' which is signalled through the RunCom marker file.
        Dim CpRacFile As Boolean = True

        Try
            log.DEBUG("[RCV]:受信処理開始")
            log.DEBUG("[RCV]:通信プロトコル-" & ComInfo.P_PROTOCOL)

            Dim confDir As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(ComInfo.P_XML_DIR, "..\..\conf"))

            'ディスプレイファイルの判断
            If System.IO.File.Exists(confDir & NonDisplayFile) = True Then
                dispFlg = False
            End If
            If System.IO.File.Exists(confDir & NewDisplayFile) = True Then
                CpRacFile = False
            End If

            ' Unlike SendCommunication, receive restarts the clock here, so its history rows time
            ' only this call.
            ComInfo.R_PROC_START_DATE = Now

            If dispFlg = True Then
                If CpRacFile = False Then
                    Try
                        ' The marker file is created before the external program starts and is
                        ' deleted after the transfer. A failure to start the program is ignored
                        ' and the receive goes on.
                        createRunFile(WkDir & RunCom)
                        System.Diagnostics.Process.Start(BinDir & NewDispExe)
                    Catch ex As Exception
                    Finally
                    End Try
                Else
                    ' DispThread must exist here, which needs an earlier full initComm. The pause
                    ' runs after the display starts and before the protocol call.
                    DispThread.DisplayStartProc()
                    System.Threading.Thread.Sleep(1000)
                End If

            End If
            ' The protocol wrappers never throw and leave their outcome in R_PROC_ERR_FLG and
            ' R_PROC_ERR_MSG. FILE reads local test files and TRANS transfers nothing; both force
            ' the flag to True.
            Select Case ComInfo.P_PROTOCOL
                Case "JX_PRIVANO"
                    '2009年6月4日
                    '受信処理の引数からデータ通信設定種類ＩＤを削除
                    RecvPrivano()
                Case "JX_ARGO"
                    '2009年6月4日
                    '受信処理の引数からデータ通信設定種類ＩＤを削除
                    RecvArgo()
                Case "JX_NEO"
                    '2009年6月4日
                    '受信処理の引数からデータ通信設定種類ＩＤを削除
                    RecvNeo()
                Case "FILE"
                    RecvDebugFile()
                    ComInfo.R_PROC_ERR_FLG = True
                Case "TRANS"
                    ComInfo.R_PROC_ERR_FLG = True
                Case Else
                    log.DEBUG("[RCV]:通信設定（使用プロトコル定義なし）")
                    ComInfo.R_PROC_ERR_MSG = "通信設定にて使用できないプロトコルが設定されています"
                    ComInfo.R_PROC_ERR_FLG = False
            End Select

            ComInfo.R_PROC_END_DATE = Now

            If blnHistoryRecFlg = True Then
                ' A success end code ending in 000 means no file arrived and gives one row without
                ' a file. Example: RecvDebugFile sets 72000 for an empty data folder, whose last
                ' three characters are 000. 72100 leads to one row per received file, with its
                ' kind, record count, path and size.
                If ComInfo.R_PROC_ERR_FLG = True Then
                    '取得ファイルの０件の場合
                    If Microsoft.VisualBasic.Right(ComInfo.R_PROC_END_CODE, 3) = "000" Then
                        Try
                            HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, "", 0, "", 0, ComInfo.R_PROC_END_CODE, 0, -1)
                        Catch ex As Exception
                            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                        End Try
                    Else
                        Try
                            Dim intCnt As Integer
                            ' Reads RESULT(0) through RESULT(R_FILE_COUNT - 1), so R_FILE_COUNT
                            ' must not exceed the results stored. A count of 0 gives the range 0
                            ' To -1, and no row is written.
                            For intCnt = 0 To Convert.ToInt32(ComInfo.R_FILE_COUNT - 1)
                                HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, ComInfo.RESULT(intCnt).FILE_DATA_KIND, ComInfo.RESULT(intCnt).RECORD_COUNT, ComInfo.RESULT(intCnt).FILE_PATH, 0, ComInfo.R_PROC_END_CODE, 0, ComInfo.RESULT(intCnt).FILE_SIZE)
                            Next
                        Catch ex As Exception
                            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                        End Try
                    End If


                Else
                    ' With no file counted, RESULT(0) decides the row. ERR_FLG False gives a row
                    ' with the requested data kind and 9 in the same place as the other failure
                    ' rows; otherwise a plain row with 0 is written. With files, each result is
                    ' written with its own END_CODE, and only successful ones (ERR_FLG True) keep
                    ' their record count and path.
                    Try
                        If ComInfo.R_FILE_COUNT = 0 Then
                            If ComInfo.RESULT(0).ERR_FLG = False Then
                                HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, ComInfo.P_DATA_KIND, 0, "", 0, ComInfo.R_PROC_END_CODE, 9, -1)
                            Else
                                HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, "", 0, "", 0, ComInfo.R_PROC_END_CODE, 0, -1)
                            End If
                        Else
                            Dim intCnt As Integer
                            For intCnt = 0 To Convert.ToInt32(ComInfo.R_FILE_COUNT - 1)
                                If ComInfo.RESULT(intCnt).ERR_FLG = False Then
                                    HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, ComInfo.RESULT(intCnt).FILE_DATA_KIND, 0, "", 0, ComInfo.RESULT(intCnt).END_CODE, 9, ComInfo.RESULT(intCnt).FILE_SIZE)
                                Else
                                    HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, ComInfo.RESULT(intCnt).FILE_DATA_KIND, ComInfo.RESULT(intCnt).RECORD_COUNT, ComInfo.RESULT(intCnt).FILE_PATH, 0, ComInfo.RESULT(intCnt).END_CODE, 0, ComInfo.RESULT(intCnt).FILE_SIZE)
                                End If
                            Next
                        End If
                    Catch ex As Exception
                        MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                    End Try
                End If
            End If
            ' Closes whichever display was opened: the marker file is deleted for the external
            ' program, or the display thread is ended.
            If dispFlg = True Then
                If CpRacFile = False Then
                    Try
                        System.IO.File.Delete(WkDir & RunCom)
                    Catch ex As Exception
                    End Try
                Else
                    DispThread.DisplayEndProc()
                End If
            End If
            ' Cleared after every completed receive, so a later run that shows the in-process
            ' display needs a new initComm first.
            DispThread = Nothing


            log.DEBUG("[RCV]:受信処理終了")

            Return ComInfo

        Catch ex As Exception
            ' 正常時と同じく通信中表示を終える (残ると Mono では画面が応答しない)
            If dispFlg AndAlso CpRacFile Then DispThread.DisplayEndProc()
            If dispFlg AndAlso Not CpRacFile Then System.IO.File.Delete(WkDir & RunCom)

            ' Exceptions from the display, history or result handling land here. A 9999 row is
            ' written from the recorded start time to now, and the exception is rethrown with
            ' Throw ex, which restarts its stack trace at this method.
            If blnHistoryRecFlg = True Then
                Try
                    HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, Now, 0, "", 0, "", 0, "9999", 9, -1)
                Catch er As Exception
                    MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                End Try

            End If
            '２００９年９月１８日
            'システムエラーとする
            Throw ex

        End Try
    End Function

#End Region


#Region "送信処理"
    ''' <summary>
    ''' The start date is not reset here, so history rows use the time recorded by initComm. An
    ''' exception outside the protocol call is reported through R_PROC_ERR_FLG and R_PROC_ERR_MSG.
    ''' </summary>
    Public Function SendCommunication(ByVal strSendDataFile As String, _
                                Optional dispFlg As Boolean = False) As clsCommunicationInfo

        ' Same display selection and conf-folder overrides as RecvCommunication.
        Dim CpRacFile As Boolean = True
        Try
            log.DEBUG("[SND]:送信処理開始")
            log.DEBUG("[SND]:ユーザコード-" & ComInfo.P_USER_CODE)
            log.DEBUG("[SND]:通信プロトコル-" & ComInfo.P_PROTOCOL)
            log.DEBUG("[SND]:データ種-" & ComInfo.P_DATA_KIND)

            Dim confDir As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(ComInfo.P_XML_DIR, "..\..\conf"))

            'ディスプレイファイルの判断
            If System.IO.File.Exists(confDir & NonDisplayFile) = True Then
                dispFlg = False
            End If
            If System.IO.File.Exists(confDir & NewDisplayFile) = True Then
                CpRacFile = False
            End If

            If dispFlg = True Then
                If CpRacFile = False Then
                    Try
                        createRunFile(WkDir & RunCom)
                        System.Diagnostics.Process.Start(BinDir & NewDispExe)
                    Catch ex As Exception
                    Finally
                    End Try
                Else
                    DispThread.DisplayStartProc()
                    System.Threading.Thread.Sleep(2000)
                End If


            End If

            ' TRANS is not a case here, unlike on receive, so it falls to Case Else and fails as
            ' an unusable protocol.
            Select Case ComInfo.P_PROTOCOL
                Case "JX_PRIVANO"
                    SnedPrivano(strSendDataFile)
                Case "JX_ARGO"
                    SnedArgo(strSendDataFile)
                Case "JX_NEO"
                    SendNeo(strSendDataFile)
                Case "FILE"
                    ' FILE only records the given file without sending it, then forces success.
                    SendDebugFile(strSendDataFile)
                    ComInfo.R_PROC_ERR_FLG = True
                Case Else
                    log.DEBUG("[SND]:通信設定（使用プロトコル定義なし）")
                    ComInfo.R_PROC_ERR_MSG = "通信設定にて使用できないプロトコルが設定されています"
                    ComInfo.R_PROC_ERR_FLG = False
            End Select

            ComInfo.R_PROC_END_DATE = Now

            If blnHistoryRecFlg = True Then
                ' On success, one row per result is written with 2 as the send marker and each
                ' file's kind, record count, path and size. With R_FILE_COUNT 0, no row is
                ' written.
                If ComInfo.R_PROC_ERR_FLG = True Then
                    '２００９年８月１１日
                    Try
                        Dim intCnt As Integer
                        For intCnt = 0 To Convert.ToInt32(ComInfo.R_FILE_COUNT - 1)
                            HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 2, ComInfo.RESULT(intCnt).FILE_DATA_KIND, ComInfo.RESULT(intCnt).RECORD_COUNT, ComInfo.RESULT(intCnt).FILE_PATH, 0, ComInfo.R_PROC_END_CODE, 0, ComInfo.RESULT(intCnt).FILE_SIZE)
                        Next
                    Catch ex As Exception
                        MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                    End Try


                Else
                    ' On failure a single row reads RESULT(0).FILE_DATA_KIND, so at least one
                    ' result entry is expected; an error while writing it only raises the history
                    ' message box.
                    Try
                        HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 2, ComInfo.RESULT(0).FILE_DATA_KIND, 0, "", 0, ComInfo.R_PROC_END_CODE, 9, -1)
                    Catch ex As Exception
                        MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                    End Try
                End If
            End If
            If dispFlg = True Then
                If CpRacFile = False Then
                    Try
                        System.IO.File.Delete(WkDir & RunCom)
                    Catch ex As Exception
                    End Try
                Else
                    DispThread.DisplayEndProc()
                End If

            End If

            log.DEBUG("[SND]:送信処理終了")

            Return ComInfo

        Catch ex As Exception
            ' Unlike receive, this catch writes nothing to history and does not rethrow.
            If dispFlg AndAlso CpRacFile Then DispThread.DisplayEndProc()
            If dispFlg AndAlso Not CpRacFile Then System.IO.File.Delete(WkDir & RunCom)
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ComInfo.R_PROC_ERR_FLG = False
            Return ComInfo
        End Try
    End Function


#End Region

#Region "通信プロトコル毎の処理"
#Region "汎用ファイル検討用"

    ''' <summary>
    ''' Test receive for the FILE protocol: every file in the wk\data folder one level above
    ''' ComInfo.getMyPath becomes a successful result, and nothing is moved or read. The folder must
    ''' exist, or GetFiles throws and the exception is rethrown to RecvCommunication.
    ''' </summary>
    Private Sub RecvDebugFile()

        Try
            Dim CommResult As clsCommunicationInfo.COMM_RESULT = Nothing

            '関連ファイルの取得

            Dim aryFiles() As String = System.IO.Directory.GetFiles( _
                                            System.IO.Path.Combine(ComInfo.getMyPath, "..\wk\data"))

            ' An empty folder gives end code 72000 and a count of 0, which RecvCommunication
            ' writes as a single row without a file.
            If aryFiles.Length = 0 Then
                ComInfo.R_PROC_END_CODE = "72000"
                ComInfo.R_PROC_ERR_FLG = True
                ComInfo.R_FILE_COUNT = 0
            Else
                ' With files, the run and each result carry 72100, and ERR_FLG True marks each
                ' result as received successfully.
                ComInfo.R_PROC_END_CODE = "72100"
                ComInfo.R_PROC_ERR_FLG = True

                Dim intCnt As Integer

                For intCnt = 0 To aryFiles.Length - 1
                    CommResult = Nothing
                    CommResult = New clsCommunicationInfo.COMM_RESULT
                    CommResult.FILE_PATH = aryFiles(intCnt)
                    CommResult.FILE_SIZE = New System.IO.FileInfo(aryFiles(intCnt)).Length
                    '社用用データを特定するため
                    '先頭３バイトで取りあえず判断
                    Select Case ComInfo.P_CHAIN_CODE
                        ' The data kind is the first five characters of the file name for the two
                        ' PSTNC chains and the first three otherwise. Example: ABCDE01.dat gives
                        ' ABCDE or ABC. A name shorter than the prefix makes Substring throw,
                        ' which ends the receive with an exception.
                        Case "0000000000001", "0000000000002"
                            CommResult.FILE_DATA_KIND = System.IO.Path.GetFileName(aryFiles(intCnt)).Substring(0, 5)
                        Case Else
                            CommResult.FILE_DATA_KIND = System.IO.Path.GetFileName(aryFiles(intCnt)).Substring(0, 3)
                    End Select

                    CommResult.ERR_FLG = True
                    CommResult.END_DATE = Now
                    CommResult.END_CODE = "72100"
                    ComInfo.addResult(CommResult)

                Next

            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Test send for the FILE protocol: records the given file as one successful result, with end
    ''' code 74100 and the full path.
    ''' </summary>
    Private Sub SendDebugFile(ByVal strDataFile As String)

        Try
            Dim CommResult As clsCommunicationInfo.COMM_RESULT = Nothing

            System.IO.Path.Combine(ComInfo.getMyPath, "..\wk")
            ComInfo.R_PROC_END_CODE = "74100"
            ComInfo.R_PROC_ERR_FLG = True
            CommResult = Nothing
            CommResult = New clsCommunicationInfo.COMM_RESULT
            CommResult.FILE_PATH = System.IO.Path.GetFullPath(strDataFile)
            ' The file is only recorded, not copied. A missing file throws FileNotFoundException
            ' here, which SendCommunication reports through the error flag.
            CommResult.FILE_SIZE = New System.IO.FileInfo(strDataFile).Length
            ' The data kind comes from initComm, not from the file name as on receive.
            CommResult.FILE_DATA_KIND = ComInfo.P_DATA_KIND
            CommResult.ERR_FLG = True
            CommResult.END_DATE = Now
            CommResult.END_CODE = "74100"
            ComInfo.addResult(CommResult)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region "ACMSlites"

    'ACMS受信処理
    Private Sub RecvPrivano()
        ' All six protocol wrappers follow this pattern. They first check for a protocol object
        ' that initComm did not build, then make the call. A CommunicationException is reported by
        ' its own message, and any other exception by a prefixed message with its stack trace.
        ' None of them throws or sets R_PROC_ERR_FLG to True, so success depends on what the
        ' protocol object leaves in ComInfo.
        Try
            If IsNothing(CommPrivano) = True Then
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                Exit Sub
            End If

            ' runRecv takes no arguments; the object was built with the shared ComInfo.
            Try
                '2009年6月4日
                '受信処理の引数からデータ通信設定種類ＩＤを削除
                CommPrivano.runRecv()
            Catch ce As CommunicationException
                ComInfo.R_PROC_ERR_MSG = ce.Message
                ComInfo.R_PROC_ERR_FLG = False
            Catch ex As Exception
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ComInfo.R_PROC_ERR_FLG = False
            End Try

        Catch ex As Exception
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub

    'ACMS送信処理
    Private Sub SnedPrivano(ByVal strDataFile As String)
        Try
            If IsNothing(CommPrivano) = True Then
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                Exit Sub
            End If

            Try
                ' Send passes the data kind set by initComm along with the file path.
                CommPrivano.runSend(ComInfo.P_DATA_KIND, strDataFile)
            Catch ce As CommunicationException
                ComInfo.R_PROC_ERR_MSG = ce.Message
                ComInfo.R_PROC_ERR_FLG = False
            Catch ex As Exception
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ComInfo.R_PROC_ERR_FLG = False
            End Try


        Catch ex As Exception
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub

#End Region

#Region "ARGO"

    'ARGO受信処理
    Private Sub RecvArgo()
        Try
            If IsNothing(CommJXC) = True Then
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                Exit Sub
            End If

            Try
                '2009年6月4日
                '受信処理の引数からデータ通信設定種類ＩＤを削除
                CommJXC.runRecv()
            Catch ce As CommunicationException
                ComInfo.R_PROC_ERR_MSG = ce.Message
                ComInfo.R_PROC_ERR_FLG = False
            Catch ex As Exception
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ComInfo.R_PROC_ERR_FLG = False
            End Try

        Catch ex As Exception
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub
    'ARGO送信処理
    Private Sub SnedArgo(ByVal strDataFile As String)
        Try
            If IsNothing(CommJXC) = True Then
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                Exit Sub
            End If

            Try
                CommJXC.runSend(ComInfo.P_DATA_KIND, strDataFile)
            Catch ce As CommunicationException
                ComInfo.R_PROC_ERR_MSG = ce.Message
                ComInfo.R_PROC_ERR_FLG = False
            Catch ex As Exception
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ComInfo.R_PROC_ERR_FLG = False
            End Try


        Catch ex As Exception
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub

#End Region


    '　PRIVANO-Neo 通信処理に変更
#Region "PRIVANO-Neo"

    'PRIVANO-Neo受信処理
    Private Sub RecvNeo()
        Try
            If IsNothing(CommNeo) = True Then
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                Exit Sub
            End If

            Try
                CommNeo.NeoReceive("")
            Catch ce As CommunicationException
                ComInfo.R_PROC_ERR_MSG = ce.Message
                ComInfo.R_PROC_ERR_FLG = False
            Catch ex As Exception
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ComInfo.R_PROC_ERR_FLG = False
            End Try

        Catch ex As Exception
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub
    'PRIVANO-Neo送信処理
    Private Sub SendNeo(ByVal strDataFile As String)
        Try
            If IsNothing(CommNeo) = True Then
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                Exit Sub
            End If

            Try
                ' NeoSend takes the file first and the data kind second, the reverse of the other
                ' two send calls.
                CommNeo.NeoSend(strDataFile, ComInfo.P_DATA_KIND)
            Catch ce As CommunicationException
                ComInfo.R_PROC_ERR_MSG = ce.Message
                ComInfo.R_PROC_ERR_FLG = False
            Catch ex As Exception
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ComInfo.R_PROC_ERR_FLG = False
            End Try


        Catch ex As Exception
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub


#End Region

#End Region

    '#################################################################################

#Region "通信エラー時の対応処理"
    ''' <summary>
    ''' Runs protocol-specific recovery after a failed run and returns 0 when it completes. For
    ''' JX_PRIVANO without an object built by initComm it throws. Every exception, including that
    ''' one, is rethrown wrapped, with the stack trace in the message.
    ''' </summary>
    Public Function CommErrProc() As Integer

        Try

            ' Only JX_PRIVANO has error recovery. Every other protocol, JX_NEO included, returns 0
            ' without doing anything.
            Select Case ComInfo.P_PROTOCOL
                Case "JX_PRIVANO"
                    If IsNothing(CommPrivano) = True Then
                        Throw New System.Exception("ACMS通信初期化が行われていません")
                    End If
                    CommPrivano.privanoCommErrProc()
                Case "JX_ARGO"

                Case "FILE"

                Case "TRANS"

            End Select

            Return 0
        Catch ex As Exception
            Throw New System.Exception("通信エラー時の対応処理失敗：" & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Function
#End Region

#Region "PSTN６1、＃2　汎用通信関連"
    ''' <summary>
    ''' Column names of the COMM_FILE_INFO table in CommProcInfo.xml. The newline and EOF columns
    ''' are checked with Columns.Contains before reading, so a file without them acts as if those
    ''' settings were off.
    ''' </summary>
    Private Const COL_DATA_ID As String = "DATA_ID"
    Private Const COL_USER_CODE As String = "USER_CODE"
    Private Const COL_DATA_NAME As String = "DATA_NAME"
    Private Const COL_MODE As String = "SND_RCV_MODE"
    Private Const COL_OUTPUT_USE As String = "OutputUse"
    Private Const COL_OUTPUT_DIR As String = "OutputDir"
    Private Const COL_OUTPUT_FILE_NAME As String = "OutputFileName"
    Private Const COL_REP_TEXT_USE As String = "TextCodeRepUse"
    Private Const COL_REP_TEXT_CODE As String = "RepTextCode"
    Private Const COL_LF_ADD_USE As String = "LineFeedAddUse"
    Private Const COL_LF_DEL_USE As String = "LineFeedDelUse"
    Private Const COL_LF_CODE As String = "LineFeedCode"
    Private Const COL_LF_CODE_ANY As String = "LineFeedCodeAny"
    Private Const COL_LF_CODE_INTERVAL As String = "LineFeedInterval"
    Private Const COL_EOF_ADD_USE As String = "EOFAddUse"
    Private Const COL_EOF_DEL_USE As String = "EOFDelUse"

    ''' <summary>
    ''' Loaded by initPSTNCcommFileInfo. The four getters, CustomEncode, LFCode_Froc and EOF_Proc
    ''' all read it, so that call must have run first.
    ''' </summary>
    Private dsCommFileInfo As System.Data.DataSet

    ''' <summary>
    ''' Loads CommProcInfo.xml from the XML folder into a new DataSet and checks that the user has
    ''' an active row for this direction. A send needs a row with SND_RCV_MODE 1, DATA_ID equal to
    ''' P_DATA_KIND and DEL_FLAG 0; a receive needs any active row with mode 0. Failures set the
    ''' message, clear the flag and return False. An unexpected exception does the same, then
    ''' reaches the end, where the function returns its default False.
    ''' </summary>
    Public Function initPSTNCcommFileInfo() As Boolean

        Try
            Dim confFile As String = System.IO.Path.Combine(ComInfo.P_XML_DIR, "CommProcInfo.xml")

            Dim drs() As System.Data.DataRow = Nothing

            dsCommFileInfo = New System.Data.DataSet

            '設定ファイル存在チェック
            If System.IO.File.Exists(confFile) = False Then
                ComInfo.R_PROC_ERR_MSG = "通信ファイル設定が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                Return False
            End If

            Try
                dsCommFileInfo.ReadXml(confFile)
            Catch ex As Exception
                ComInfo.R_PROC_ERR_MSG = "通信ファイル設定読込エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ComInfo.R_PROC_ERR_FLG = False
                Return False
            End Try

            ' Rows are sorted by DATA_ID, but only whether any row matched is used.
            If ComInfo.P_RCV_SND = "SND" Then   '送信時の確認
                drs = dsCommFileInfo.Tables("COMM_FILE_INFO").Select( _
                            "USER_CODE = '" & ComInfo.P_USER_CODE & "' AND " & _
                            "SND_RCV_MODE = '1' AND " & _
                            "DATA_ID = '" & ComInfo.P_DATA_KIND & "' AND " & _
                            "DEL_FLAG = 0", COL_DATA_ID)
            Else                                '受信時の確認
                drs = dsCommFileInfo.Tables("COMM_FILE_INFO").Select( _
                            "USER_CODE = '" & ComInfo.P_USER_CODE & "' AND " & _
                            "SND_RCV_MODE = '0' AND " & _
                            "DEL_FLAG = 0", COL_DATA_ID)

            End If
            If drs.Length = 0 Then
                ComInfo.R_PROC_ERR_MSG = "通信ファイル設定が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                Return False
            End If

            Return True
        Catch ex As Exception
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ComInfo.R_PROC_ERR_FLG = False
        End Try

    End Function
    ''' <summary>
    ''' Looks up the output folder and file name for a data ID, using the first row with that
    ''' DATA_ID whatever its user, mode or DEL_FLAG. OutputUse 1 returns True with both values, and
    ''' 0 clears both and returns False. Any other value, or an unknown ID, returns False and leaves
    ''' both ByRef arguments as passed. The three columns are read without a Columns check, so a
    ''' missing one throws.
    ''' </summary>
    Public Function getFileOutputSettins(ByVal strDataID As String, _
                                ByRef strOutDir As String, _
                                ByRef strOutFileName As String) As Boolean

        Try
            Dim drs() As System.Data.DataRow = Nothing

            drs = dsCommFileInfo.Tables("COMM_FILE_INFO").Select( _
                            "DATA_ID = '" & strDataID & "'", String.Empty)

            If drs.Length = 0 Then
                Return False
            End If

            Select Case drs(0)(COL_OUTPUT_USE).ToString
                Case "0"
                    strOutDir = String.Empty
                    strOutFileName = String.Empty
                    Return False
                Case "1"
                    strOutDir = drs(0)(COL_OUTPUT_DIR).ToString
                    strOutFileName = drs(0)(COL_OUTPUT_FILE_NAME).ToString
                    Return True
            End Select

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Follows the same lookup rules as getFileOutputSettins, using TextCodeRepUse. 1 returns the
    ''' RepTextCode value and True, and 0 clears it and returns False. Other values and unknown IDs
    ''' return False without touching strRepCode.
    ''' </summary>
    Public Function getRepText(ByVal strDataID As String, _
                                ByRef strRepCode As String) As Boolean

        Try
            Dim drs() As System.Data.DataRow = Nothing

            drs = dsCommFileInfo.Tables("COMM_FILE_INFO").Select( _
                            "DATA_ID = '" & strDataID & "'", String.Empty)

            If drs.Length = 0 Then
                Return False
            End If

            Select Case drs(0)(COL_REP_TEXT_USE).ToString
                Case "0"
                    strRepCode = String.Empty
                    Return False
                Case "1"
                    strRepCode = drs(0)(COL_REP_TEXT_CODE).ToString
                    Return True
            End Select

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' 文字コード変換処理（改行コード／ＥＯＦ付加・削除を含む）
    ''' </summary>
    Public Function CustomEncode(ByVal strCharSetFile As String, _
                                 ByVal strInputFile As String, _
                                 ByVal strInputCode As String, _
                                 ByVal strOutputFile As String, _
                                 ByVal strOutputCode As String, _
                                 ByVal strDataID As String) As Boolean

        ' Copies strInputFile to strOutputFile one byte at a time, translating each byte through
        ' the conversion table. It applies the newline and EOF settings of strDataID in the same
        ' pass, with the same rules as LFCode_Froc and EOF_Proc. Returns False when the table or
        ' either file cannot be opened or a read or write fails, and True otherwise. Settings are
        ' fetched before the table is read, so dsCommFileInfo must already be loaded.
        Dim ReadFile As System.IO.FileStream
        Dim WriteFile As System.IO.FileStream
        Dim Reader As System.IO.BinaryReader
        Dim writer As System.IO.BinaryWriter
        Dim lngCnt As Long
        Dim btData As Byte
        Dim btOutData As Byte
        Dim dsCharSet As System.Data.DataSet
        Dim dtCharSet As System.Data.DataTable
        Dim drs() As System.Data.DataRow
        Dim strWhere As String
        '改行コード設定値取得用
        Dim intLFCodeUse As Integer = 0
        Dim strLFCode As String = String.Empty
        Dim strLFCodeAny As String = String.Empty
        Dim lngLFCodeInterval As Long = 0
        '判定用
        Dim lngCounte As Long = 1
        ' With no row for strDataID the ByRef values keep their initial 0 and empty values, so no
        ' newline or EOF handling is done.
        getLFCodeSettings(strDataID, intLFCodeUse, strLFCode, strLFCodeAny, lngLFCodeInterval)
        'ＥＯＦ設定値取得用
        Dim intEOFUse As Integer = 0
        Dim blnEOFAdd As Boolean = False
        getEOFSettings(strDataID, intEOFUse)

        '文字コード変換表の読込
        Try
            ' The conversion table is the first table of strCharSetFile. strInputCode and
            ' strOutputCode name its columns, whose cells hold hexadecimal byte values.
            dsCharSet = New System.Data.DataSet
            dsCharSet.ReadXml(strCharSetFile)
            dtCharSet = dsCharSet.Tables(0)
        Catch ex As Exception
            Return False
        End Try

        Try
            ReadFile = New System.IO.FileStream(strInputFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            WriteFile = New System.IO.FileStream(strOutputFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Reader = New System.IO.BinaryReader(ReadFile)
            writer = New System.IO.BinaryWriter(WriteFile)
        Catch ex As Exception
            Return False
        End Try

        Try

            ' The index runs from 1 to the file length, so lngCnt = ReadFile.Length marks the
            ' final byte; an empty input gives an empty output.
            For lngCnt = 1 To ReadFile.Length
                btData = Reader.ReadByte()
                '変換後コードの取得
                strWhere = strInputCode & " = '" & Hex(btData).PadLeft(2, "0"c) & "'"
                drs = dtCharSet.Select(strWhere)
                btOutData = btData
                If drs.Length > 0 Then
                    ' The first matching row wins, and its output cell is read as hexadecimal, so
                    ' 25 becomes byte 37. Bytes with no row are copied unchanged.
                    btOutData = CByte(Val("&H" & drs(0)(strOutputCode)))
                End If

                '最終バイトのＥＯＦ処理
                If lngCnt = ReadFile.Length Then
                    ' Only the final input byte is checked for EOF. Mode 1 arms the append. Mode 2
                    ' drops a final 0x1A by skipping the rest of the loop, so nothing is written
                    ' for it. The check uses the input byte, not the translated one.
                    Select Case intEOFUse
                        Case 1
                            'ＥＯＦ付加
                            blnEOFAdd = True
                        Case 2
                            'ＥＯＦ削除
                            If Val("&H" & Hex(btData).PadLeft(2, "0"c)).Equals(Val("&H1A")) = True Then
                                Continue For
                            End If
                    End Select
                End If

                '既にＥＯＦが付いている場合は付加するＥＯＦのみ出力する
                If blnEOFAdd = False OrElse Val("&H" & Hex(btData).PadLeft(2, "0"c)).Equals(Val("&H1A")) = False Then
                    '改行コード処理
                    Select Case intLFCodeUse
                        ' While the append is armed, a final input byte of 0x1A is not written, so
                        ' a single appended 0x1A ends the file. Add mode writes the byte and then
                        ' a newline every LineFeedInterval bytes, never after the last byte.
                        ' Example: interval 3 on 7 bytes inserts newlines after bytes 3 and 6, and
                        ' on 6 bytes only after byte 3. Interval 0 never equals the counter, which
                        ' starts at 1, so nothing is inserted.
                        Case 1
                            writer.Write(btOutData)
                            '改行コード付加
                            If lngCounte = lngLFCodeInterval Then
                                If (lngCnt < ReadFile.Length) Then
                                    setLFCode(writer, strLFCode, strLFCodeAny)
                                    lngCounte = 0
                                End If
                            End If
                        ' Delete mode drops every input byte that jugeLFCode recognises as part of
                        ' the configured newline.
                        Case 2
                            '改行コード削除
                            If jugeLFCode(Hex(btData).PadLeft(2, "0"c), strLFCode, strLFCodeAny) = False Then
                                writer.Write(btOutData)
                            End If
                        Case Else
                            writer.Write(btOutData)
                    End Select
                End If

                ' The appended 0x1A follows the final byte, after any newline handling of that
                ' byte.
                If lngCnt = ReadFile.Length Then
                    If blnEOFAdd = True Then
                        writer.Write(New Byte() {&H1A})
                    End If
                End If
                lngCounte = lngCounte + 1
            Next

        Catch ex As Exception
            ' On a read or write failure the reader and writer are closed and False is returned;
            ' the output file keeps whatever was written so far.
            Reader.Close()
            writer.Close()
            Return False
        End Try
        Reader.Close()
        writer.Close()
        ReadFile.Close()
        WriteFile.Close()
        dtCharSet.Clear()
        dtCharSet.Dispose()
        dsCharSet.Clear()
        dsCharSet.Dispose()

        Return True
    End Function
    ''' <summary>
    ''' 改行コード付加／削除設定の取得
    ''' </summary>
    Public Function getLFCodeSettings(ByVal strDataID As String, _
                                 ByRef useFlag As Integer, _
                                 ByRef LFCode As String, _
                                 ByRef LFCodeAny As String, _
                                 ByRef LFCodeInterval As Long) As Boolean

        ' Reads the newline settings of the first row with strDataID into the ByRef arguments; if
        ' a row sets both LineFeedAddUse and LineFeedDelUse to 1, deletion wins. With no matching
        ' row it returns at once and leaves the arguments untouched. The callers in this class
        ' ignore the return value and rely on their own initial values.
        Try
            Dim drs() As System.Data.DataRow = Nothing
            Dim LFCodeUseTmp As Integer = 0

            drs = dsCommFileInfo.Tables("COMM_FILE_INFO").Select( _
                            "DATA_ID = '" & strDataID & "'", String.Empty)

            If drs.Length = 0 Then
                Return False
            End If

            '改行コードの扱いフラグ(0=不使用,1=付加,2=削除）
            If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_LF_ADD_USE) = True Then
                If drs(0)(COL_LF_ADD_USE).ToString = "1" Then
                    LFCodeUseTmp = 1
                End If
                If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_LF_DEL_USE) = True Then
                    If drs(0)(COL_LF_DEL_USE).ToString = "1" Then
                        LFCodeUseTmp = 2
                    End If
                End If
            Else
                If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_LF_DEL_USE) = True Then
                    If drs(0)(COL_LF_DEL_USE).ToString = "1" Then
                        LFCodeUseTmp = 2
                    End If
                End If
            End If

            '２）分岐
            Select Case LFCodeUseTmp
                ' In add mode, LineFeedCode picks the bytes setLFCode writes: 1 CR LF, 2 LF CR, 3
                ' CR, 4 LF, and 9 the LineFeedCodeAny byte. LineFeedInterval sets the byte count
                ' between newlines. Missing columns give empty codes and interval 0, which writes
                ' no newline.
                Case 1
                    '改行コード付加
                    useFlag = 1
                    '改行コード(CR,LF) 0x0D,0x0A
                    If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_LF_CODE) = True Then
                        LFCode = drs(0)(COL_LF_CODE).ToString
                    Else
                        LFCode = String.Empty
                    End If
                    '任意改行コード
                    If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_LF_CODE_ANY) = True Then
                        LFCodeAny = drs(0)(COL_LF_CODE_ANY).ToString
                    Else
                        LFCodeAny = String.Empty
                    End If
                    '改行間隔（文字数）
                    If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_LF_CODE_INTERVAL) = True Then
                        ' GetLongItem turns an empty or non-numeric cell into 0.
                        LFCodeInterval = GetLongItem(drs(0)(COL_LF_CODE_INTERVAL).ToString)
                    Else
                        LFCodeInterval = 0
                    End If

                ' Delete mode uses the same code columns to decide which bytes jugeLFCode drops;
                ' the interval has no use there and is set to 0.
                Case 2
                    '改行コード削除
                    useFlag = 2
                    '改行コード(CR,LF) 0x0D,0x0A 
                    If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_LF_CODE) = True Then
                        LFCode = drs(0)(COL_LF_CODE).ToString
                    Else
                        LFCode = String.Empty
                    End If
                    '任意改行コード
                    If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_LF_CODE_ANY) = True Then
                        LFCodeAny = drs(0)(COL_LF_CODE_ANY).ToString
                    Else
                        LFCodeAny = String.Empty
                    End If
                    LFCodeInterval = 0
                Case Else
                    '改行コード付加削除なし
                    useFlag = 0
                    LFCode = String.Empty
                    LFCodeAny = String.Empty
                    LFCodeInterval = 0
            End Select

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' ＥＯＦ付加／削除設定坊取得
    ''' </summary>
    Public Function getEOFSettings(ByVal strDataID As String, _
                             ByRef useFlag As Integer) As Boolean

        ' Reads the EOF flag of the first row with strDataID: 1 to append and 2 to delete, with
        ' delete winning when both columns hold 1. useFlag is only assigned when a flag is 1, so
        ' otherwise it keeps the caller's value, which is 0 in this class.
        Try
            Dim drs() As System.Data.DataRow = Nothing

            drs = dsCommFileInfo.Tables("COMM_FILE_INFO").Select( _
                            "DATA_ID = '" & strDataID & "'", String.Empty)

            If drs.Length = 0 Then
                Return False
            End If

            'ＥＯＦの扱いフラグ（0:不使用、1:付加、2:削除）
            If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_EOF_ADD_USE) = True Then
                If drs(0)(COL_EOF_ADD_USE).ToString = "1" Then
                    useFlag = 1
                End If
                If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_EOF_DEL_USE) = True Then
                    If drs(0)(COL_EOF_DEL_USE).ToString = "1" Then
                        useFlag = 2
                    End If
                End If
            Else
                If dsCommFileInfo.Tables("COMM_FILE_INFO").Columns.Contains(COL_EOF_DEL_USE) = True Then
                    If drs(0)(COL_EOF_DEL_USE).ToString = "1" Then
                        useFlag = 2
                    End If
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' 改行コード付加／削除処理
    ''' </summary>
    Public Function LFCode_Froc(ByVal strOutputFile As String, _
                                ByVal strDataID As String) As Boolean

        ' Rewrites an existing file with the newline settings of strDataID, with no character
        ' conversion. It writes a temporary file beside the original, then deletes the original
        ' and renames the temporary file over it. Example: D:\out\data.txt is rewritten through
        ' D:\out\data_FixTmp1.dat. With no newline setting, including an unknown ID, it returns
        ' True and leaves the file alone.
        Try
            Dim strFixDataFile As String = String.Empty
            '設定値取得用
            Dim strLFCode As String = String.Empty
            Dim intLFCodeUse As Integer = 0
            Dim strLFCodeAny As String = String.Empty
            Dim lngLFCodeInterval As Long = 0
            '判定用   
            Dim lngCounte As Long = 1
            getLFCodeSettings(strDataID, intLFCodeUse, strLFCode, strLFCodeAny, lngLFCodeInterval)
            If intLFCodeUse = 0 Then
                Return True
            End If
            'テンポラリファイル生成
            strFixDataFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(strOutputFile), (System.IO.Path.GetFileNameWithoutExtension(strOutputFile) & "_FixTmp1.dat"))

            Dim ReadFile As System.IO.FileStream
            Dim WriteFile As System.IO.FileStream
            Dim Reader As System.IO.BinaryReader
            Dim writer As System.IO.BinaryWriter
            Dim lngCnt As Long
            Dim btData As Byte
            Try
                ReadFile = New System.IO.FileStream(strOutputFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                WriteFile = New System.IO.FileStream(strFixDataFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                Reader = New System.IO.BinaryReader(ReadFile)
                writer = New System.IO.BinaryWriter(WriteFile)
            Catch ex As Exception
                Return False
            End Try

            Try

                ' Same rules as in CustomEncode: with interval 3 on 7 bytes, newlines follow bytes
                ' 3 and 6, and none follows the last byte.
                For lngCnt = 1 To ReadFile.Length
                    btData = Reader.ReadByte()
                    '改行コード処理
                    Select Case intLFCodeUse
                        Case 1
                            writer.Write((btData))
                            '改行コード付加
                            If lngCounte = lngLFCodeInterval Then
                                If (lngCnt < ReadFile.Length) Then
                                    '改行コードを付ける．
                                    setLFCode(writer, strLFCode, strLFCodeAny)
                                    lngCounte = 0
                                End If
                            End If
                        Case 2
                            '改行コード削除
                            '改行コード(CR,LF) 0x0D,0x0A 
                            If jugeLFCode(Hex(btData).PadLeft(2, "0"c), strLFCode, strLFCodeAny) = False Then
                                '削除を行わない
                                writer.Write((btData))
                            End If
                        Case Else
                            writer.Write((btData))
                    End Select
                    lngCounte = lngCounte + 1
                Next

            Catch ex As Exception
                Return False
            End Try
            Reader.Close()
            writer.Close()
            ReadFile.Close()
            WriteFile.Close()

            ' The original is deleted before the move, so if the move fails the data remains only
            ' in the temporary file. The error is rethrown wrapped, and the outer catch wraps it
            ' once more.
            Try
                System.IO.File.Delete(strOutputFile)
                System.IO.File.Move(strFixDataFile, strOutputFile)
            Catch ex As Exception
                Throw New System.Exception("改行コード付加／削除処理の一時ファイル処理にて例外エラー発生" & vbCrLf & ex.Message)
            End Try

            Return True
        Catch ex As Exception
            Throw New System.Exception("改行コード付加／削除処理にて例外エラー発生" & vbCrLf & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' ＥＯＦ（Ctrl+Z)付加／削除　処理
    ''' </summary>
    Public Function EOF_Proc(ByVal strOutputFile As String, _
                             ByVal strDataID As String) As Boolean

        ' Rewrites a file to add or drop a final 0x1A, through a _FixTmp2.dat file beside it, in
        ' the same way as LFCode_Froc. Returns True at once when the EOF setting is off. Example:
        ' bytes 41 42 become 41 42 1A in append mode, and 41 42 1A become 41 42 in delete mode; a
        ' file already ending in 1A is left as it is in append mode.
        Try
            Dim strFixDataFile As String = String.Empty
            Dim intEOFUse As Integer = 0

            getEOFSettings(strDataID, intEOFUse)
            If intEOFUse = 0 Then
                Return True
            End If
            'テンポラリファイル生成
            strFixDataFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(strOutputFile), (System.IO.Path.GetFileNameWithoutExtension(strOutputFile) & "_FixTmp2.dat"))

            Dim ReadFile As System.IO.FileStream
            Dim WriteFile As System.IO.FileStream
            Dim Reader As System.IO.BinaryReader
            Dim writer As System.IO.BinaryWriter
            Dim lngCnt As Long
            Dim btData As Byte
            Try
                ReadFile = New System.IO.FileStream(strOutputFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                WriteFile = New System.IO.FileStream(strFixDataFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                Reader = New System.IO.BinaryReader(ReadFile)
                writer = New System.IO.BinaryWriter(WriteFile)
            Catch ex As Exception
                Return False
            End Try

            Try

                ' Every byte except the last is copied as read. An empty file stays empty, even in
                ' append mode, because the loop never runs.
                For lngCnt = 1 To ReadFile.Length
                    btData = Reader.ReadByte()
                    If lngCnt = ReadFile.Length Then
                        '最終行処理
                        Select Case intEOFUse
                            Case 1
                                If Val("&H" & Hex(btData).PadLeft(2, "0"c)).Equals(Val("&H1A")) = False Then   'EOFと比較
                                    writer.Write((btData))
                                    writer.Write(New Byte() {&H1A})
                                Else
                                    writer.Write((btData))
                                End If
                            Case 2
                                If Val("&H" & Hex(btData).PadLeft(2, "0"c)).Equals(Val("&H1A")) = True Then    'EOFを比較
                                    'ＥＯＦは書き込まない
                                Else
                                    writer.Write((btData))
                                End If
                            Case Else
                                '何もしない
                        End Select
                    Else
                        writer.Write((btData))
                    End If
                Next


            Catch ex As Exception
                Return False
            End Try
            Reader.Close()
            writer.Close()
            ReadFile.Close()
            WriteFile.Close()


            Try
                System.IO.File.Delete(strOutputFile)
                System.IO.File.Move(strFixDataFile, strOutputFile)
            Catch ex As Exception
                Throw New System.Exception("ＥＯＦ付加／削除処理の一時ファイル処理にて例外エラー発生" & vbCrLf & ex.Message)
            End Try

            Return True
        Catch ex As Exception
            Throw New System.Exception("ＥＯＦ付加／削除処理にて例外エラー発生" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 改行コードを追加する
    ''' </summary>
    Private Function setLFCode(ByRef writer As System.IO.BinaryWriter, _
                                 ByVal localLFCode As String, _
                                ByVal localLFCodeAny As String) As Byte

        ' Writes the newline bytes chosen by the LineFeedCode value; any other value writes
        ' nothing. For 9 the LineFeedCodeAny text is read as hexadecimal, so 1E writes byte 30. A
        ' value above FF makes CByte throw, and the exception is rethrown.
        Try
            Select Case localLFCode
                Case "1"
                    'ＣＲ＋ＬＦ（0x0D,0x0A)
                    writer.Write(New Byte() {&HD, &HA})

                Case "2"
                    'ＬＦ＋ＣＲ（0x0A,0x0D)
                    writer.Write(New Byte() {&HA, &HD})

                Case "3"
                    'ＣＲのみ（0x0D)
                    writer.Write(New Byte() {&HD})

                Case "4"
                    'ＬＦのみ（0x0A)
                    writer.Write(New Byte() {&HA})

                Case "9"
                    '任意改行コード
                    Dim data As Byte = CByte(Val("&H" & localLFCodeAny))
                    writer.Write((data))
            End Select

        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' 改行コードか判断する
    ''' </summary>
    Private Function jugeLFCode(ByVal readCode As String, _
                                 ByVal localLFCode As String, _
                                ByVal localLFCodeAny As String) As Boolean
        ' Tells whether a byte, given as two-digit uppercase hex from Hex and PadLeft, is part of
        ' the configured newline. Codes 1 and 2 match CR and LF each on its own, so lone CR or LF
        ' bytes also count. For 9 the text is compared as it stands, so LineFeedCodeAny must be
        ' two hex digits: A does not match the 0A produced for byte 10.
        Try
            Select Case localLFCode
                Case "1", "2"
                    '１）ＣＲ＋ＬＦ（0x0D,0x0A)
                    '２）ＬＦ＋ＣＲ（0x0A,0x0D)
                    If readCode = "0A" Then
                        Return True
                    ElseIf readCode = "0D" Then
                        Return True
                    End If
                Case "3"
                    '３）ＣＲのみ（0x0D)
                    If readCode = "0D" Then
                        Return True
                    End If
                Case "4"
                    'ＬＦのみ（0x0A)
                    If readCode = "0A" Then
                        Return True
                    End If
                Case "9"
                    '任意改行コード（文字コード指定)
                    If readCode = localLFCodeAny Then
                        Return True
                    End If
            End Select
            Return False
        Catch ex As Exception
            Throw ex
        End Try


    End Function


    ''' <summary>
    ''' オブジェクト型の値をintに型変換して返す処理(導入マニュアル取り込み用）
    ''' </summary>
    ''' <param name="obj">変換したいオブジェクト</param>
    ''' <returns>変換した値</returns>
    Private Function GetLongItem(ByVal obj As Object) As Integer
        ' Returns 0 for DBNull or for text that is not a whole number, and otherwise the parsed
        ' value narrowed to Integer. A value outside the Integer range makes CInt throw, which is
        ' caught and also gives 0. Example: 12 gives 12, and blank gives 0.
        Try
            Dim data As Long = 0

            'DBNullならばデフォルト値を返す
            If (IsDBNull(obj) = True) Then
                Return CInt(data)
            Else
                'long型かどうかを調べる
                If (Long.TryParse(obj, data) = True) Then
                    'long型ならばobjをlong型に変換したものを返す
                    Return CInt(data)
                Else
                    'long型でなければデフォルト値を返す
                    Return CInt(data)
                End If
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

#Region "ＥＯＦ付加処理"

    ''' <summary>
    ''' Uses classic VB file helpers under On Error, so any runtime error jumps to Label_Err. The
    ''' Boolean assignments convert to the Integer result, so True gives -1 and False gives 0.
    ''' </summary>
    Public Function Append_EOF(ByRef writer As System.IO.BinaryWriter, _
                                        ByVal Arg_FileName As String) As Integer

        On Error GoTo Label_Err

        Dim li_FileLen As Integer           'ファイルの長さ
        Dim li_FreeFile As Integer          'フリーになっているファイル番号

        Dim ls_Buffer As String             'EOFの有無

        Append_EOF = False

        'ファイルが存在していない場合には処理を抜ける
        If Len(Dir(Arg_FileName)) = 0 Then

            ' Dir returns an empty string when no file matches Arg_FileName; that case beeps,
            ' shows a message and returns -1.
            Beep()
            MsgBox("指定されたファイルがありません")
            Append_EOF = True

            Exit Function
        End If

        'フリーになっているファイル番号を取得する
        li_FreeFile = FreeFile()

        '該当ファイルの長さを返す
        li_FileLen = LOF(Arg_FileName)

        If ls_Buffer = Chr(26) Then

            MsgBox("該当ファイルには、既に EOF が付いています")

            Append_EOF = True

            Exit Function

        End If

        Append_EOF = False

        Exit Function

' Reached only through On Error. After the message, the function ends with the value set before
' the error, which is 0 from the first assignment.
Label_Err:

        MsgBox("エラーが発生しました。 CODE:" & Str(Err))

    End Function
#End Region

#End Region
End Class
