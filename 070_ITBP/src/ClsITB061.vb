' Runs one send or receive exchange for a chain and vendor and records its outcome.
' PRIVANOLiteNeoControlProc calls initComm to reset the shared ComInfo result and choose the
' protocol. It then calls RecvCommunication or SendCommunication and turns the file count and
' R_PROC_ERR_FLG (True for success, False for failure) into NEO_RETURN_CODE and a history record.
' Both paths can show a progress screen, either in process through ClsITB066 or as an external
' program signalled by a marker file, and then exchange data through ClsITB062 or, in FILE mode,
' through local files. Receiving concatenates the received files into one, moves the parts to a
' backup folder and can re-encode the result, while sending can re-encode the outgoing file in
' place first. dataPath and backupPath are set only in PRIVANOLiteNeoControlProc, and DispThread
' only in initComm, so the other public methods depend on those having run.
Option Explicit On
Option Strict On

Imports IT2logger
Imports ITZP
Public Class ClsITB061
    Private log As clsLogger
    Const CLASS_ID As String = "ClsITB061"
    Private CommXml As ClsITB065
    Private ComInfo As ClsITB063
    Private DispThread As ClsITB066
    ''' <summary>
    ''' Set True only by the constructor that takes ITZ99Z and ITB099. When it is False, the receive
    ''' and send paths leave strStatus unchanged and skip their failure history write, though
    ''' initComm still writes history when it fails.
    ''' </summary>
    Private blnHistoryRecFlg As Boolean
    ''' <summary>
    ''' Derived in the constructor as the wk folder beside the XML folder. It holds the RunCom
    ''' marker file and the data and backup folders.
    ''' </summary>
    Private WkDir As String
    Private BinDir As String
    Private CommNeo As ClsITB062
    ''' <summary>
    ''' These names carry their own leading backslash because they are appended to folder paths by
    ''' string concatenation rather than Path.Combine.
    ''' </summary>
    Const NonDisplayFile As String = "\NonDisplay.xml"
    Const NewDisplayFile As String = "\NewDisplay.xml"
    ''' <summary>
    ''' Empty marker file created in WkDir before starting the external progress program and deleted
    ''' when the exchange finishes or fails.
    ''' </summary>
    Const RunCom As String = "\RunCom"
    Const NewDispExe As String = "\IT2newDisp.exe"
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITB099 As ClsITB099
    ''' <summary>
    ''' History status code written by PRIVANOLiteNeoControlProc, which resets it to "000"; the
    ''' receive and send paths replace it only when blnHistoryRecFlg is True.
    ''' </summary>
    Private strStatus As String
    Public NEO_ERR_MSG As String
    Public NEO_RETURN_CODE As Integer
    ''' <summary>
    ''' Prefixes every file name this class builds. For example, with ID A01 these are A01_ALL.dat,
    ''' A01_ALL.dt0, A01_1.dat and the A01* search in FILE-mode receive.
    ''' </summary>
    Public NEO_DATA_ID As String
    Public SEND_FILE_PATH As String
    ''' <summary>
    ''' Set to WkDir\data and WkDir\data\backup by PRIVANOLiteNeoControlProc; until then both are
    ''' Nothing.
    ''' </summary>
    Private dataPath As String
    Private backupPath As String
    Private Const c_XmlEncod As String = "ITCTENCD.xml"

    ''' <summary>
    ''' ｺﾝｽﾄﾗｸﾀ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITB099 As ClsITB099)
        ' Delegates ComInfo, CommXml and folder setup to the other constructor, then keeps the two
        ' objects that initComm, WriteHistory and the code-conversion steps read. The other
        ' constructor leaves both Nothing.
        Me.New(paraITZ99Z.p_ITZ09E.p_strXMLPath, paraITZ99Z.p_strChainCD, paraITZ99Z.p_strVenderCD)
        ITZ99Z = paraITZ99Z
        ITB099 = paraITB099
        ComInfo.P_CHAIN_NAME = ITZ99Z.p_strChainNM
        ComInfo.P_USER_NAME = ITZ99Z.p_strVenderNM
        blnHistoryRecFlg = True
    End Sub

    ''' <summary>
    ''' Builds the state shared by every later call: ComInfo with the XML folder and codes, CommXml
    ''' rooted at the chain's subfolder of the XML folder, and the work and binary folders one level
    ''' up.
    ''' </summary>
    Public Sub New(ByVal paraXmlDir As String, ByVal paraChainCode As String, ByVal paraUserCode As String)
        blnHistoryRecFlg = False
        log = New IT2logger.clsLogger(CLASS_ID)

        ' ComInfoに共通情報を設定
        ComInfo = New ClsITB063
        ComInfo.P_XML_DIR = paraXmlDir
        ComInfo.P_CHAIN_CODE = paraChainCode
        ComInfo.P_USER_CODE = paraUserCode

        CommXml = New ClsITB065(System.IO.Path.Combine(ComInfo.P_XML_DIR, paraChainCode), ComInfo.P_USER_CODE)
        ' GetFullPath resolves the "..", so an XML folder of C:\app\xml gives a WkDir of C:\app\wk
        ' and a BinDir of C:\app\bin2.
        WkDir = System.IO.Path.GetFullPath(System.IO.Path.Combine(paraXmlDir, "..\wk"))
        BinDir = System.IO.Path.GetFullPath(System.IO.Path.Combine(paraXmlDir, "..\bin2"))

    End Sub

    ''' <summary>
    ''' 通信共通初期化
    ''' </summary>
    ''' <param name="RcvSnd">送受信区分(0:受信、1:送信)</param>
    ''' <param name="strDataKind">データ種</param>
    ''' <remarks></remarks>
    Public Function initComm(ByVal RcvSnd As String, ByVal strDataKind As String) As ClsITB063
        ' Prepares the shared ComInfo for a new exchange and returns it. This method must run
        ' before RecvCommunication or SendCommunication in in-process display mode, because it
        ' creates the DispThread they use.
        Try
            log.DEBUG("[INIT_COMM]:初期化開始")
            ' R_PROC_ERR_FLG starts True, which this class treats as success; later steps set it
            ' False on failure.
            ComInfo.R_PROC_ERR_FLG = True
            ComInfo.R_PROC_ERR_MSG = ""
            NEO_ERR_MSG = String.Empty

            ' 処理開始日時の設定
            ComInfo.R_PROC_START_DATE = DateAndTime.Now

            ' 受信/送信区分の設定 "RCV" or "SND"
            If RcvSnd = "SND" Then ComInfo.P_RCV_SND = "SND" Else ComInfo.P_RCV_SND = "RCV"

            ' 疎通確認情報および設定情報の初期化（XMLファイルの再読み込み）
            CommXml.initCiDs()

            ' データ種の取得
            ComInfo.P_DATA_KIND = strDataKind

            ' 使用プロトコルの取得
            Select Case ITB099.strProtocol
                ' Only the two known protocol names are copied; any other value leaves P_PROTOCOL
                ' unchanged.
                Case "JX_NEO"
                    ComInfo.P_PROTOCOL = "JX_NEO"
                Case "FILE"
                    ComInfo.P_PROTOCOL = "FILE"
                Case Else
                    ' 想定外のプロトコル->使用者責任？
            End Select

            ' 通信中画面の初期化
            DispThread = New ClsITB066("quateRen/AE 通信中")

            Return ComInfo

        Catch ex As ClsITB068
            ' A ClsITB068 failure is reported through ComInfo rather than thrown. The flag goes
            ' False, the message is kept, and a history record with status "0009" is written with
            ' identical start and end times.
            ComInfo.R_PROC_ERR_MSG = ex.Message
            ComInfo.R_PROC_ERR_FLG = False

            Call WriteHistory(Date.Now, Date.Now, "0009", 0)
            Return ComInfo

        Catch ex As Exception
            Call WriteHistory(Date.Now, Date.Now, "0009", 0)
            ' Any other failure also writes the "0009" record and is then rethrown, wrapped with
            ' the original message and stack trace in its text.
            Throw New Exception("通信の初期化失敗：" & ex.Message & vbCrLf & ex.StackTrace)

        End Try
    End Function
    ''' <summary>
    ''' ACMSliteNeo制御管理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PRIVANOLiteNeoControlProc() As Boolean
        ' Runs one exchange in the direction given by ITB099.strProcMode, where "SND" sends and
        ' anything else receives. It returns True for the RET2 outcomes and False for the RET3
        ' ones, with NEO_RETURN_CODE giving the detail.
        Dim strFunc As String = String.Empty
        Dim strRerun As String = String.Empty
        Dim startTime As DateTime
        Dim endTime As DateTime
        startTime = Date.Now
        'ステータスの初期化
        strStatus = "000"
        'Neo制御関数
        strFunc = CType(IIf(ITB099.strProcMode = "SND", "2", "1"), String)

        ' If setup fails through ClsITB068, the run ends with code 9; initComm has already written
        ' its own history record, so none is written here.
        If Not initComm(ITB099.strProcMode, ITB099.strFileID).R_PROC_ERR_FLG Then
            NEO_ERR_MSG = ComInfo.R_PROC_ERR_MSG
            NEO_RETURN_CODE = 9
            Return False
        End If
        ' These two paths exist only after this line, and the receive path's backup cleanup,
        ' FILE-mode listing and file combining all depend on them.
        dataPath = System.IO.Path.Combine(WkDir, "data")
        backupPath = System.IO.Path.Combine(dataPath, "backup")

        ' Reset to 0 before the exchange. The receive path may set it to 9 during combining or
        ' code conversion, and only the branch with files and success keeps that value.
        NEO_RETURN_CODE = 0
        Select Case strFunc

            Case "1"
                ComInfo = RecvCommunication()
                ' Receive outcomes: no files with failure gives code 9 and False; no files with
                ' success gives 1 and False; files with failure gives 8 and True; files with
                ' success keeps the current code and returns True.
                If ComInfo.R_FILE_COUNT = 0 AndAlso Not ComInfo.R_PROC_ERR_FLG Then
                    NEO_ERR_MSG = ComInfo.R_PROC_ERR_MSG
                    NEO_RETURN_CODE = 9
                    For i As Integer = 0 To CType(ComInfo.R_FILE_COUNT - 1, Integer)
                        ComInfo.RESULT(i).LEVEL = 9
                    Next
                    GoTo RET3
                ElseIf ComInfo.R_FILE_COUNT = 0 Then
                    NEO_RETURN_CODE = 1
                    GoTo RET3
                ElseIf Not ComInfo.R_PROC_ERR_FLG Then
                    NEO_RETURN_CODE = 8
                    GoTo RET2
                Else
                    GoTo RET2
                End If

            Case "2"
                ComInfo = SendCommunication()
                ' Send outcomes: failure copies the message and gives code 9 and False, while
                ' success keeps code 0 and returns True.
                If Not ComInfo.R_PROC_ERR_FLG Then
                    NEO_ERR_MSG = ComInfo.R_PROC_ERR_MSG
                    NEO_RETURN_CODE = 9
                    GoTo RET3
                Else
                    GoTo RET2
                End If

        End Select
' Both exits write the same history record from strStatus and the start time taken on entry; they
' differ only in the value returned.
RET2:
        endTime = Date.Now
        WriteHistory(startTime, endTime, strStatus, 0)
        Return True
RET3:
        endTime = Date.Now
        WriteHistory(startTime, endTime, strStatus, 0)
        Return False
    End Function
    ''' <summary>
    ''' 受信共通処理
    ''' </summary>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Public Function RecvCommunication(Optional ByVal dispFlg As Boolean = True) As ClsITB063
        ' Receives data for NEO_DATA_ID, combines the received files into one, optionally
        ' re-encodes it and leaves ITB099.strFilePath pointing at the final file. RecvNeo failures
        ' land in ComInfo, while combining and conversion failures land only in NEO_ERR_MSG and
        ' NEO_RETURN_CODE. Exceptions reaching the outer handler are rethrown after the screen is
        ' closed.
        Dim newDispFlg As Boolean = True
        Try
            log.DEBUG("[RCV]:受信処理開始")
            log.DEBUG("[RCV]:通信プロトコル-" & ComInfo.P_PROTOCOL)

            '画面表示制御ファイル(NonDisplay.xml)が存在する場合、
            'フラグをFalseに設定する。
            If System.IO.File.Exists(ComInfo.P_XML_DIR + NonDisplayFile) Then
                ' NonDisplay.xml in the XML folder suppresses the progress screen even when the
                ' caller passes dispFlg True.
                dispFlg = False
            End If

            ' NewDisplay.xml switches from the in-process screen to the external IT2newDisp.exe,
            ' which is paired with the RunCom marker file.
            If IO.File.Exists(ComInfo.P_XML_DIR & NewDisplayFile) Then
                newDispFlg = False
            End If


            ' 処理開始日時の設定
            ComInfo.R_PROC_START_DATE = DateAndTime.Now

            If dispFlg = True Then

                ' In external mode, failures to create the marker or start the program are
                ' ignored, so the exchange still runs.
                If Not newDispFlg Then
                    Try
                        '通信中画面表示用の制御ファイルを作成する
                        Call createRunFile(WkDir + RunCom)

                        '通信中画面表示処理の起動
                        System.Diagnostics.Process.Start(BinDir + NewDispExe)

                    Catch ex As Exception

                    End Try
                Else
                    '通信中画面表示処理の開始
                    DispThread.DisplayStartProc()  ' 通信中画面を開く

                    '画面描画を完了させる
                    System.Threading.Thread.Sleep(CType(2000, Integer))
                End If

            End If

            '通信プロトコルの種類で処理を分岐
            Select Case ComInfo.P_PROTOCOL
                ' A new ClsITB062 is built from ComInfo on every call and initialised before
                ' RecvNeo, which checks that CommNeo is set.
                Case "JX_NEO"
                    CommNeo = New ClsITB062(ComInfo)
                    ' 初期化
                    CommNeo.initNeo()

                    '受信処理
                    Call RecvNeo()

                ' FILE mode lists files already in dataPath; whenever RecvDebugFile returns, the
                ' flag ends True.
                Case "FILE"
                    Call RecvDebugFile()
                    ComInfo.R_PROC_ERR_FLG = True

                ' Reached when P_PROTOCOL is neither known name. The backup cleanup, combining and
                ' conversion below still run after this or any failed exchange.
                Case Else
                    log.DEBUG("[RCV]:通信設定（使用プロトコル定義なし）")
                    ComInfo.R_PROC_ERR_MSG = "通信設定にて使用できないプロトコルが設定されています"
                    ComInfo.R_PROC_ERR_FLG = False
            End Select

            'バックアップディレクトリ内のファイルをすべて消す
            Try
                ' The backup folder is emptied first because combineFile moves each received part
                ' here with File.Move, which throws if a same-named file already exists. A missing
                ' folder or locked file is only logged.
                Dim fileNames() As String = System.IO.Directory.GetFiles(backupPath)

                ' すべてのファイルを削除
                For Each fileName As String In fileNames
                    System.IO.File.Delete(fileName)
                Next fileName
            Catch ex As Exception
                log.ERR("バックアップファイル削除失敗" & ex.Message)
            End Try

            'ファイル結合処理を行う
            Try
                ' ITB099.strFilePath is passed ByRef, so on a normal return it holds the combined
                ' file's path, dataPath\<NEO_DATA_ID>_ALL.dat.
                Call combineFile(ITB099.strFilePath)
            Catch ex As Exception
                ' A combining failure does not stop the run. It sets code 9, which
                ' PRIVANOLiteNeoControlProc keeps only when files were received and the exchange
                ' succeeded.
                NEO_ERR_MSG = "ファイル結合処理にてエラー発生"
                NEO_RETURN_CODE = 9
            End Try

            'コード変換処理を行う
            Dim strCheckFile As String
            'ファイル存在チェック
            strCheckFile = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
            strCheckFile = ITZ99Z.Combine(strCheckFile, "CUSTOM_CODE_USE.xml")
            ' Code conversion runs only when CUSTOM_CODE_USE.xml exists in the chain's XML
            ' subfolder; only its presence is checked here.
            If System.IO.File.Exists(strCheckFile) Then
                Try
                    Dim strCodeFile As String
                    Dim strDatFile As String
                    Dim strCodeEncode As String
                    ' Example with NEO_DATA_ID A01: dataPath\A01_ALL.dat is encoded into
                    ' dataPath\A01_ALL.dt0, the original moves to backup\A01_ALL.dat, and
                    ' strFilePath then names the .dt0 file.
                    strCodeFile = System.IO.Path.Combine(dataPath, NEO_DATA_ID & "_" & "ALL.dt0")
                    strDatFile = System.IO.Path.Combine(backupPath, NEO_DATA_ID & "_" & "ALL.dat")
                    strCodeEncode = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)

                    strCodeEncode = ITZ99Z.Combine(strCodeEncode, c_XmlEncod)

                    ' Converts from "CUSTOM" to "DEFAULT" using the ITCTENCD.xml file. If this
                    ' throws, neither the move nor the path change happens.
                    ITZ99Z.p_HTTPLIB.CustomEncode(strCodeEncode, ITB099.strFilePath, "CUSTOM", strCodeFile, "DEFAULT")

                    System.IO.File.Move(ITB099.strFilePath, strDatFile)

                    ITB099.strFilePath = strCodeFile

                Catch ex As Exception
                    NEO_ERR_MSG = "コード変換処理にてエラー発生"
                    NEO_RETURN_CODE = 9
                End Try
            End If

            ' 処理終了日時の設定
            ComInfo.R_PROC_END_DATE = DateAndTime.Now

            ' 履歴書込処理(INSERT)
            If blnHistoryRecFlg Then
                '履歴書き込み用ステータスの作成
                If ComInfo.R_PROC_ERR_FLG Then
                    ' Success with an end code ending in "000" gives "2011", for example FILE
                    ' mode's "72000" when nothing was found. Any other success gives "2001", and
                    ' failure gives "9969" with no files or "9991" with files.
                    If Right(ComInfo.R_PROC_END_CODE, 3) = "000" Then
                        strStatus = "2011"
                    Else
                        strStatus = "2001"
                    End If
                Else
                    If ComInfo.R_FILE_COUNT = 0 Then
                        strStatus = "9969"
                    Else
                        strStatus = "9991"
                    End If
                End If
            End If

            ' Closes whichever screen was opened above; dispFlg and newDispFlg still hold the
            ' values chosen at the start.
            If dispFlg = True Then
                If Not newDispFlg Then
                    Try
                        '通信中画面表示用の制御ファイルを削除する
                        System.IO.File.Delete(WkDir + RunCom)

                    Catch ex As Exception

                    End Try
                Else
                    ' 通信中画面を閉じる
                    DispThread.DisplayEndProc()
                End If
            End If

            log.DEBUG("[RCV]:受信処理終了")

            Return ComInfo

        Catch ex As Exception
            ' DispThread is checked here because this handler can run after the in-process screen
            ' failed to start when initComm had not created it.
            If dispFlg = True Then
                If Not newDispFlg Then
                    Try
                        '通信中画面表示用の制御ファイルを削除する
                        System.IO.File.Delete(WkDir + RunCom)

                    Catch ex2 As Exception

                    End Try
                ElseIf DispThread IsNot Nothing Then
                    ' 通信中画面を閉じる
                    DispThread.DisplayEndProc()
                End If
            End If

            ' Writes a "9999" record using the current time for both start and end, then rethrows.
            If blnHistoryRecFlg Then
                ' 履歴書込処理(INSERT)
                WriteHistory(Date.Now, Date.Now, "9999", 0)
            End If

            ' 発生した例外をスロー
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 送信共通処理
    ''' </summary>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Public Function SendCommunication(Optional ByVal dispFlg As Boolean = True) As ClsITB063
        ' Sends SEND_FILE_PATH for NEO_DATA_ID, first re-encoding it in place when conversion is
        ' enabled, and returns ComInfo with the outcome. Exceptions from conversion, initNeo or
        ' SendDebugFile reach the outer handler, which closes the screen, writes history and
        ' rethrows.
        Dim newDispFlg As Boolean = True
        Try
            log.DEBUG("[SND]:送信処理開始")
            log.DEBUG("[SND]:ユーザコード-" & ComInfo.P_USER_CODE)
            log.DEBUG("[SND]:通信プロトコル-" & ComInfo.P_PROTOCOL)
            log.DEBUG("[SND]:データ種-" & ComInfo.P_DATA_KIND)

            Dim stTime As DateTime = Date.Now

            '画面表示制御ファイル(NonDisplay.xml)が存在する場合、
            'フラグをFalseに設定する。
            If IO.File.Exists(ComInfo.P_XML_DIR & NonDisplayFile) Then
                dispFlg = False
            End If

            If IO.File.Exists(ComInfo.P_XML_DIR & NewDisplayFile) Then
                newDispFlg = False
            End If

            If dispFlg = True Then

                If Not newDispFlg Then
                    Try
                        '通信中画面表示用の制御ファイルを作成する
                        Call createRunFile(WkDir + RunCom)

                        '通信中画面表示処理の起動
                        System.Diagnostics.Process.Start(BinDir + NewDispExe)

                    Catch ex As Exception

                    End Try
                Else
                    '通信中画面表示処理の開始
                    DispThread.DisplayStartProc()  ' 通信中画面を開く

                    '画面描画を完了させる
                    System.Threading.Thread.Sleep(CType(2000, Integer))
                End If
            End If

            Dim strCheckFile As String
            'ファイル存在チェック
            strCheckFile = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
            strCheckFile = ITZ99Z.Combine(strCheckFile, "CUSTOM_CODE_USE.xml")
            ' Example with NEO_DATA_ID A01 and SEND_FILE_PATH C:\out\send.txt: the file is encoded
            ' from "DEFAULT" to "CUSTOM" into C:\out\A01_1.dat, that file is copied over send.txt
            ' and then deleted, so the same path is sent.
            If System.IO.File.Exists(strCheckFile) Then
                Dim strDatFile As String
                Dim strCodeEncode As String
                strDatFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(SEND_FILE_PATH), NEO_DATA_ID & "_" & "1.dat")

                strCodeEncode = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)

                strCodeEncode = ITZ99Z.Combine(strCodeEncode, c_XmlEncod)

                ' Unlike the receive path, a conversion failure here is not caught locally and
                ' ends the send through the outer handler.
                ITZ99Z.p_HTTPLIB.CustomEncode(strCodeEncode, SEND_FILE_PATH, "DEFAULT", strDatFile, "CUSTOM")

                FileCopy(strDatFile, SEND_FILE_PATH)
                Kill(strDatFile)
            End If

            '通信プロトコルの種類で処理を分岐
            Select Case ComInfo.P_PROTOCOL
                Case "JX_NEO"
                    CommNeo = New ClsITB062(ComInfo)
                    ' 初期化
                    CommNeo.initNeo()

                    ' 送信処理
                    Call SendNeo()

                ' FILE mode transfers nothing; it records SEND_FILE_PATH as a single successful
                ' result.
                Case "FILE"
                    Call SendDebugFile()
                    ComInfo.R_PROC_ERR_FLG = True

                Case Else
                    log.DEBUG("[SND]:通信設定（使用プロトコル定義なし）")
                    ComInfo.R_PROC_ERR_MSG = "通信設定にて使用できないプロトコルが設定されています"
                    ComInfo.R_PROC_ERR_FLG = False
            End Select

            ' 処理終了日時の設定
            ComInfo.R_PROC_END_DATE = DateAndTime.Now

            ' 履歴書込処理(INSERT)
            If blnHistoryRecFlg Then
                ' Sending has only two statuses, "2001" on success and "9969" on failure, whatever
                ' the end code.
                If ComInfo.R_PROC_ERR_FLG Then
                    strStatus = "2001"
                Else
                    strStatus = "9969"
                End If
            End If

            If dispFlg = True Then
                If Not newDispFlg Then
                    Try
                        '通信中画面表示用の制御ファイルを削除する
                        System.IO.File.Delete(WkDir + RunCom)

                    Catch ex As Exception

                    End Try
                Else
                    ' 通信終了を通知する
                    DispThread.DisplayEndProc()
                End If
            End If

            log.DEBUG("[SND]:送信処理終了")

            Return ComInfo

        Catch ex As Exception
            If dispFlg = True Then
                If Not newDispFlg Then
                    Try
                        '通信中画面表示用の制御ファイルを削除する
                        System.IO.File.Delete(WkDir + RunCom)

                    Catch ex2 As Exception

                    End Try
                ElseIf DispThread IsNot Nothing Then
                    ' 通信終了を通知する
                    DispThread.DisplayEndProc()
                End If
            End If

            ' Writes the same "9999" record as the receive path; Throw rethrows the current
            ' exception unchanged.
            If blnHistoryRecFlg Then
                ' 履歴書込処理(INSERT)
                WriteHistory(Date.Now, Date.Now, "9999", 0)
            End If

            ' 発生した例外をスロー
            Throw
        End Try
    End Function

    ''' <summary>
    ''' デバッグ用受信処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RecvDebugFile()
        ' Adds one success result with end code "72100" for each file in dataPath whose name
        ' starts with NEO_DATA_ID. With no matches it sets end code "72000" and a count of 0,
        ' which RecvCommunication turns into status "2011".
        Try
            Dim fileNamesList() As String
            Dim Result As New ClsITB063.COMM_RESULT

            fileNamesList = System.IO.Directory.GetFiles(dataPath, NEO_DATA_ID & "*")

            If fileNamesList.Length = 0 Then
                ComInfo.R_PROC_END_CODE = "72000"
                ComInfo.R_PROC_ERR_FLG = True
                ComInfo.R_FILE_COUNT = 0
            Else
                ComInfo.R_PROC_END_CODE = "72100"
                ComInfo.R_PROC_ERR_FLG = True

                For intFileCnt As Integer = 0 To fileNamesList.Length - 1
                    Result = New ClsITB063.COMM_RESULT
                    Result.FILE_PATH = fileNamesList(intFileCnt)
                    Result.FILE_SIZE = (New IO.FileInfo(fileNamesList(intFileCnt))).Length
                    ' The data kind is the first three characters of the file name, so a shorter
                    ' name throws and the exception leaves through RecvCommunication's handler.
                    Result.FILE_DATA_KIND = System.IO.Path.GetFileName(fileNamesList(intFileCnt)).Substring(0, 3)
                    Result.ERR_FLG = True
                    Result.END_DATE = DateAndTime.Now
                    Result.END_CODE = "72100"
                    ComInfo.addResult(Result)
                Next intFileCnt
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' デバッグ用送信処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SendDebugFile()
        ' Records SEND_FILE_PATH as one successful result with end code "74100" and the data kind
        ' set in initComm. FileInfo.Length throws if the file does not exist, and that exception
        ' is rethrown.
        Try
            Dim Result As New ClsITB063.COMM_RESULT

            ComInfo.R_PROC_END_CODE = "74100"
            ComInfo.R_PROC_ERR_FLG = True

            Result = New ClsITB063.COMM_RESULT

            Result.FILE_PATH = System.IO.Path.GetFullPath(SEND_FILE_PATH)
            Result.FILE_SIZE = (New IO.FileInfo(SEND_FILE_PATH)).Length
            Result.FILE_DATA_KIND = ComInfo.P_DATA_KIND
            Result.ERR_FLG = True
            Result.END_DATE = DateAndTime.Now
            Result.END_CODE = "74100"
            ComInfo.addResult(Result)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Neo受信処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RecvNeo()
        ' Always returns normally. A missing CommNeo, a ClsITB068 with its own message, or any
        ' other exception with message and stack trace all become a False flag and a message in
        ' ComInfo.
        Try
            If IsNothing(CommNeo) Then
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                Exit Sub
            End If

            Try
                CommNeo.NeoReceive(NEO_DATA_ID)
            Catch ex As ClsITB068
                ComInfo.R_PROC_ERR_MSG = ex.Message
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

    ''' <summary>
    ''' Neo送信処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SendNeo()
        ' Passes SEND_FILE_PATH and NEO_DATA_ID to the send and, like RecvNeo, turns every failure
        ' into a False flag and a message.
        Try
            If IsNothing(CommNeo) Then
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                Exit Sub
            End If

            Try
                CommNeo.NeoSend(SEND_FILE_PATH, NEO_DATA_ID)
            Catch ex As ClsITB068
                ComInfo.R_PROC_ERR_MSG = ex.Message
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

    ''' <summary>
    ''' Creates the file or truncates it to zero length; any error is ignored, so a missing WkDir
    ''' only means there is no marker.
    ''' </summary>
    Private Sub createRunFile(ByVal FilePath As String)
        Try
            Using fr As System.IO.FileStream = System.IO.File.Create(FilePath)
                '閉じる
                fr.Close()
            End Using

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 通信処理の完了の履歴書き込みを行う
    ''' </summary>
    ''' <param name="startTime"></param>
    ''' <param name="endTime"></param>
    ''' <param name="compCode">完了状況　正常:0000 あり:0001 異常:9999</param>
    ''' <param name="dataCount">処理件数</param>
    ''' <remarks></remarks>
    Private Sub WriteHistory(ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal compCode As String, ByVal dataCount As Integer)

        ' Writes one history row from ITB099 and ITZ99Z values: direction "2" for SND and "1"
        ' otherwise, and rerun "1" only for strReRunMode "R". Every call in this class passes 0
        ' records.
        Try
            Dim strFunc As String = String.Empty
            Dim strRerun As String = String.Empty
            'Neo制御関数
            strFunc = CType(IIf(ITB099.strProcMode = "SND", "2", "1"), String)
            '再処理
            strRerun = CType(IIf(ITB099.strReRunMode = "R", "1", "0"), String)

            '処理が速すぎて時間が同一になるので、１秒スリープする
            Threading.Thread.Sleep(1000)
            ' lngCMHNO is narrowed with CType, so a value outside the Integer range throws
            ' OverflowException here.
            ITZ99Z.p_ITZ09F.WriteCMHistory(startTime, endTime, CType(ITB099.lngCMHNO, Integer), String.Empty,
                                           ITB099.strProtocol, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM,
                                           ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, strFunc, compCode, dataCount, strRerun)
        Catch ex As Exception
            ' Failures, including a Nothing ITB099 or ITZ99Z, are shown in a blocking message box
            ' and not rethrown.
            MsgBox("履歴の書込みに失敗しました" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "通信履歴書込エラー")
        End Try
    End Sub

    ''' <summary>
    ''' ファイルの結合を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub combineFile(ByRef compFile As String)

        ' Concatenates every received file, in RESULT order, into dataPath\<NEO_DATA_ID>_ALL.dat
        ' with a binary cmd copy, then moves each source into backupPath under its own name. A
        ' non-zero exit code throws before any file is moved.
        Try
            Dim _process As New System.Diagnostics.Process
            Dim commandParameter As String = String.Empty
            Dim srcFile As String = String.Empty

            ' compFile is ByRef, so the caller's path is overwritten with the combined file name.
            compFile = IO.Path.Combine(dataPath, NEO_DATA_ID & "_" & "ALL.dat")
            commandParameter = "copy /b "
            ' Sources are joined with + so that copy /b appends them byte for byte; with no
            ' results, the command names only the destination.
            For i As Integer = 0 To CType(ComInfo.R_FILE_COUNT - 1, Integer)

                If i > 0 Then
                    commandParameter += "+"
                End If
                commandParameter += """" & ComInfo.RESULT(i).FILE_PATH & """"
            Next

            commandParameter += " " & """" & compFile & """"

            ' Output is redirected and read to the end before WaitForExit, so a full output pipe
            ' cannot stall cmd. With two results the arguments read: /c copy /b "a"+"b"
            ' "<dataPath>\<NEO_DATA_ID>_ALL.dat".
            With _process.StartInfo
                .FileName = Environment.GetEnvironmentVariable("ComSpec")
                .UseShellExecute = False
                .RedirectStandardOutput = True
                .RedirectStandardInput = False
                .CreateNoWindow = True
                .Arguments = "/c " & commandParameter
            End With

            'プロセスの開始
            _process.Start()

            'すべての出力を読み取る
            _process.StandardOutput.ReadToEnd()

            'プロセスの終了を待機する
            _process.WaitForExit()
            Dim exitCode As Integer = _process.ExitCode
            _process.Close()
            ' On a failed copy all sources stay in dataPath.
            If exitCode <> 0 Then
                Throw New Exception("ファイル結合処理失敗")
            End If

            For i As Integer = 0 To CType(ComInfo.R_FILE_COUNT - 1, Integer)

                ' Example: dataPath\A01_001.dat moves to dataPath\backup\A01_001.dat. The move
                ' throws if the backup folder is missing or already holds that name.
                srcFile = IO.Path.Combine(backupPath, IO.Path.GetFileName(ComInfo.RESULT(i).FILE_PATH))

                IO.File.Move(ComInfo.RESULT(i).FILE_PATH, srcFile)

            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
End Class
