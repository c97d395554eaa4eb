' Runs one communication session for a chain and user. The constructors load the XML settings, and
' the six-argument form also turns on history recording. initComm reads the configured protocol,
' builds the matching protocol object around the shared clsCommunicationInfo and creates the
' display thread. RecvCommunication or SendCommunication then shows a progress display, dispatches
' to a per-protocol helper and writes history rows from the results left in that same info object.
' R_PROC_ERR_FLG True means success and False means failure throughout. initComm must run before
' either transfer method, and CommErrProc is a separate recovery hook.
Imports WeldeVio
Imports IT2logger
Imports TelteVik.clsdbctl
Imports IT2History

''' <summary>
''' One instance holds a single ComInfo for its whole life. initComm, the transfer methods and every
''' protocol object read and write that same object, so a caller sees results by inspecting the
''' returned reference rather than any separate return code.
''' </summary>
Public Class clsCommunicationProcMain

    ''' <summary>
    ''' Created in the constructor with CLASS_ID as its identifier, so every DEBUG line from this
    ''' class is tagged with that constant.
    ''' </summary>
    Private log As clsLogger
    Private Const CLASS_ID As String = "DranoVel"

    '--------------------------------------------------------------------------
    ' クラス変数定義
    '--------------------------------------------------------------------------
    Private CommXml As clsCommXml                       '共通制御XML格納クラス
    ''' <summary>
    ''' Passed by reference into each protocol class constructor in initComm. That is how end codes,
    ''' file counts and RESULT entries written by those classes become visible to the history logic
    ''' here.
    ''' </summary>
    Private ComInfo As clsCommunicationInfo             '通信管理クラス
    ''' <summary>
    ''' Created only at the end of a successful initComm. RecvCommunication sets it to Nothing when
    ''' it finishes, so another in-process display needs initComm to run again first.
    ''' </summary>
    Private DispThread As clsThreadDisplay              '表示スレッド
    ''' <summary>
    ''' Only the six-argument constructor sets this True. When it is False, HistoryObj is never
    ''' created and every history branch is skipped.
    ''' </summary>
    Private blnHistoryRecFlg As Boolean = False         '履歴レコード書込フラグ
    ''' <summary>
    ''' Stays Nothing unless blnHistoryRecFlg is True, so every use below sits behind that flag.
    ''' </summary>
    Private HistoryObj As IT2History.clsRegistHistory   '履歴管理

    ''' <summary>
    ''' Holds the absolute directory where the RunCom marker file is created and deleted.
    ''' </summary>
    Private WkDir As String                             'ワークディレクトリ
    ''' <summary>
    ''' Holds the absolute directory from which IT2newDisp.exe is launched.
    ''' </summary>
    Private BinDir As String                            '実行ファイルディレクトリ

    '--------------------------------------------------------------------------
    ' 通信クラスインスタンス
    '  ※新たに通信を行う場合、本変数郡を定義すること
    '--------------------------------------------------------------------------
    'JX-PRIVANO
    Private CommPrivano As clsCommunicatoinACMSlite 'ACMS制御クラス

    'JX-ARGO
    Private CommJXC As clsCommunicationJXC

    'Neo
    Private CommNeo As clsCommunicationPRIVANONeo

    '--------------------------------------------------------------------------
    ' 定数定義
    ' ※定数は "\" にて始める事
    '--------------------------------------------------------------------------
    Private Const NonDisplayFile As String = "\NonDisplay.xml"  '非表示ファイル
    ''' <summary>
    ''' The constants start with a backslash because they are joined to directory strings with
    ''' &amp;, not with Path.Combine. When this file exists in the conf directory, the transfer
    ''' methods switch from the in-process display thread to the external display program.
    ''' </summary>
    Private Const NewDisplayFile As String = "\NewDisplay.xml"  '新表示ファイル
    ''' <summary>
    ''' This marker is created in WkDir before the external display program starts and deleted when
    ''' the transfer ends. Its presence therefore spans the transfer.
    ''' </summary>
    Private Const RunCom As String = "\RunCom"                  '新表示通信中ファイル
    ''' <summary>
    ''' Started with Process.Start from BinDir, and its launch failure is ignored, so the transfer
    ''' continues even with no display.
    ''' </summary>
    Private Const NewDispExe As String = "\IT2newDisp.exe"      '新表示通信中実行ファイル


    '==========================================================================
    ' Function Name : New
    ' Parameter     : paraXmlDir (I)共通制御XML格納ディレクトリ
    ' Return        :   none
    ' Function      : コンストラクタ
    ' Histroy       : 2007/xx/xx 新規作成
    '==========================================================================
    Public Sub New(ByVal paraXmlDir As String, _
                   ByVal paraChainCode As String, _
                   ByVal paraUserCode As String)

        '記録クラス生成
        log = New clsLogger(CLASS_ID)

        '通信管理クラス生成
        ComInfo = New clsCommunicationInfo
        ' P_XML_DIR is later combined with "..\..\conf" by both transfer methods to find the
        ' display switch files, so it must be the XML directory itself.
        ComInfo.P_XML_DIR = paraXmlDir
        ComInfo.P_CHAIN_CODE = paraChainCode
        ' The chain and user codes are stored before clsCommXml is built, because that constructor
        ' reads P_USER_CODE.
        ComInfo.P_USER_CODE = paraUserCode

        'Xml情報クラス生成
        CommXml = New clsCommXml(ComInfo.P_XML_DIR, ComInfo.P_USER_CODE)

        'ワークディレクトリ、実行ファイルディレクトリ取得
        WkDir = System.IO.Path.GetFullPath(System.IO.Path.Combine(paraXmlDir, "..\..\wk"))
        ' Both paths are resolved two levels above the XML directory. For example, X:\p\q\xml
        ' becomes X:\p\wk and X:\p\bin2 after GetFullPath collapses the ".." parts.
        BinDir = System.IO.Path.GetFullPath(System.IO.Path.Combine(paraXmlDir, "..\..\bin2"))
    End Sub

    '==========================================================================
    ' Function Name : New
    ' Parameter     : paraXmlDir (I)共通制御XML格納ディレクトリ
    '               : paraChainCode (I)業態コード
    '               : paraChainName (I)業態名
    '               : paraUserCode (I)ユーザコード
    '               : paraUserName (I)ユーザ名
    ' Return        : none
    ' Function      : コンストラクタ
    ' Histroy       : 2007/xx/xx 新規作成 
    '                 2009/07/15 新規作成 履歴管理(空運の場合)
    '==========================================================================
    Public Sub New(ByVal paraXmlDir As String, _
                   ByVal paraChainCode As String, _
                   ByVal paraChainName As String, _
                   ByVal paraUserCode As String, _
                   ByVal paraUserName As String, _
                   ByRef paraHistoryDBctl As TelteVik.clsdbctl)
        ' Delegates the shared setup to the three-argument constructor, which must be the first
        ' statement, so ComInfo and CommXml already exist when the names are stored below.
        Call Me.New(paraXmlDir, paraChainCode, paraUserCode)

        'ユーザ名を格納
        ComInfo.P_CHAIN_NAME = paraChainName
        ComInfo.P_USER_NAME = paraUserName

        '履歴管理フラグをTrueに設定
        blnHistoryRecFlg = True
        ' The database control passed in is used only to build HistoryObj, so history rows go
        ' through the caller's connection.
        HistoryObj = New clsRegistHistory(paraHistoryDBctl)
        ' Chain and user information is pushed into the history object once here, so later
        ' registCommunicationHistoryNotDBE calls pass only per-transfer values.
        HistoryObj.setChainInfo(ComInfo.P_CHAIN_CODE, ComInfo.P_CHAIN_NAME)
        HistoryObj.setUserInfo(ComInfo.P_USER_CODE, ComInfo.P_USER_NAME)

    End Sub

    '==========================================================================
    ' Function Name : initComm
    ' Parameter     : RcvSnd (I)受信か送信か RCV or SND
    '               : strDataKind (I)データ種
    ' Return        : rtn    (O)0:   正常終了
    '                        1以上:異常
    ' Function      : 通信を行うための初期化処理
    ' Histroy       : 2007/xx/xx 新規作成   
    '                 2010/01/29 対応
    '                 2011/07/07 陸事(CSVファイル)対応
    '                 2011/10/24
    '==========================================================================
    Public Function initComm(ByVal RcvSnd As String, ByVal strDataKind As String) As clsCommunicationInfo
        ' On every path initComm hands back ComInfo, except when the error is not a
        ' CommunicationException, in which case it rethrows. Callers must check R_PROC_ERR_FLG and
        ' R_PROC_ERR_MSG on the returned object.
        Try
            '初期化処理開始
            log.DEBUG("[INIT_COMM]:初期化開始")

            '初期情報クリア
            ComInfo.R_PROC_ERR_FLG = True
            ComInfo.R_PROC_ERR_MSG = ""
            ' This start time is reused as the start date of send history rows, because
            ' SendCommunication does not reset it.
            ComInfo.R_PROC_START_DATE = Now

            'プロパティに保存
            If RcvSnd = "SND" Then
                ComInfo.P_RCV_SND = "SND"
            Else
                ComInfo.P_RCV_SND = "RCV"
            End If

            'XML情報の取得
            CommXml.initCiDs()
            ' The result of initCiDs is not checked. Only a False from initUcDs is treated as "no
            ' communication settings" and ends initialization early, before the protocol is read.
            If CommXml.initUcDs() = False Then
                ComInfo.R_PROC_ERR_MSG = "通信設定が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                If blnHistoryRecFlg = True Then
                    If ComInfo.P_RCV_SND = "SND" Then
                        ' History rows written during initialization use 2 for send and 1 for
                        ' receive in the fourth argument, with end code "99909" and a trailing 9,
                        ' which the error paths of this class use throughout.
                        HistoryObj.registCommunicationHistoryNotDBE("設定なし", Now, Now, 2, "", 0, "", 0, "99909", 9)
                    Else
                        HistoryObj.registCommunicationHistoryNotDBE("設定なし", Now, Now, 1, "", 0, "", 0, "99909", 9)
                    End If
                End If
                Return ComInfo
            End If

            '使用プロトコルの取得
            ComInfo.P_PROTOCOL = CommXml.getUserUseProtocol()
            ' Reaching this check means the user settings loaded but name no protocol. It is
            ' handled the same way as missing settings, with the same message, history row and
            ' early return.
            If ComInfo.P_PROTOCOL = String.Empty Then
                ComInfo.R_PROC_ERR_MSG = "通信設定が行われていません"
                ComInfo.R_PROC_ERR_FLG = False
                If blnHistoryRecFlg = True Then
                    If ComInfo.P_RCV_SND = "SND" Then
                        HistoryObj.registCommunicationHistoryNotDBE("設定なし", Now, Now, 2, "", 0, "", 0, "99909", 9)
                    Else
                        HistoryObj.registCommunicationHistoryNotDBE("設定なし", Now, Now, 1, "", 0, "", 0, "99909", 9)
                    End If
                End If
                Return ComInfo
            End If

            'データ種別を格納
            ComInfo.P_DATA_KIND = strDataKind

            'プロトコル毎に初期化
            Dim myRcd As Integer
            ' A nonzero init code is written to history and clears R_PROC_ERR_FLG, and the display
            ' thread is still created.
            Select Case ComInfo.P_PROTOCOL
                ' Exactly one protocol object is created, selected by P_PROTOCOL. The fields for
                ' the other protocols keep any instance from an earlier initComm on this object.
                Case "JX_PRIVANO"

                    'ACMS通信の初期化
                    CommPrivano = New clsCommunicatoinACMSlite(ComInfo)
                    ' A nonzero result is logged to history as the end code, so the numeric code
                    ' from initPrivano appears directly in the history row.
                    myRcd = CommPrivano.initPrivano()
                    If myRcd <> 0 Then
                        ComInfo.R_PROC_ERR_FLG = False
                        If blnHistoryRecFlg = True Then
                            If ComInfo.P_RCV_SND = "SND" Then
                                HistoryObj.registCommunicationHistoryNotDBE("JX_PRIVANO", Now, Now, 2, "", 0, "", 0, myRcd, 9)
                            Else
                                HistoryObj.registCommunicationHistoryNotDBE("JX_PRIVANO", Now, Now, 1, "", 0, "", 0, myRcd, 9)
                            End If
                        End If
                    End If
                ' The ARGO branch follows the same pattern as JX_PRIVANO: it builds the object
                ' around ComInfo, and a nonzero initJxc result goes to history.
                Case "JX_ARGO"
                    'JX-ARGO通信の初期化
                    CommJXC = New clsCommunicationJXC(ComInfo)
                    myRcd = CommJXC.initJxc()
                    If myRcd <> 0 Then
                        ComInfo.R_PROC_ERR_FLG = False
                        If blnHistoryRecFlg = True Then
                            If ComInfo.P_RCV_SND = "SND" Then
                                HistoryObj.registCommunicationHistoryNotDBE("JX_ARGO", Now, Now, 2, "", 0, "", 0, myRcd, 9)
                            Else
                                HistoryObj.registCommunicationHistoryNotDBE("JX_ARGO", Now, Now, 1, "", 0, "", 0, myRcd, 9)
                            End If
                        End If
                    End If

                ' The NEO branch follows the same pattern. A nonzero initNeo result is recorded
                ' with the protocol name "JX_NEO".
                Case "JX_NEO"
                    'JX-NEO通信の初期化
                    CommNeo = New clsCommunicationPRIVANONeo(ComInfo)
                    myRcd = CommNeo.initNeo()
                    If myRcd <> 0 Then
                        ComInfo.R_PROC_ERR_FLG = False
                        If blnHistoryRecFlg = True Then
                            If ComInfo.P_RCV_SND = "SND" Then
                                HistoryObj.registCommunicationHistoryNotDBE("JX_NEO", Now, Now, 2, "", 0, "", 0, myRcd, 9)
                            Else
                                HistoryObj.registCommunicationHistoryNotDBE("JX_NEO", Now, Now, 1, "", 0, "", 0, myRcd, 9)
                            End If
                        End If
                    End If


                ' FILE, TRANS and unknown protocols create no protocol object. The transfer
                ' methods handle FILE through the local debug helpers, and an unknown name is
                ' reported later as an error.
                Case "FILE"
                    'なにもなし。（デバック用のファイル通信含む）
                Case "TRANS"
                    'なにもなし
                Case Else
                    'なにもなし
            End Select

            '表示スレッド生成
            DispThread = New clsThreadDisplay("quateRen/AE 通信中")

            '初期化処理終了
            log.DEBUG("[INIT_COMM]:初期化終了")

            ' At this point DispThread has been rebuilt for this session, whatever the protocol
            ' initialization returned.
            Return ComInfo

        Catch myException As CommunicationException
            ' A CommunicationException becomes a returned failure rather than a thrown one. Its
            ' message is passed to the caller unchanged.
            ComInfo.R_PROC_ERR_MSG = myException.Message
            ComInfo.R_PROC_ERR_FLG = False
            Try
                If blnHistoryRecFlg = True Then
                    ' The exception paths pass 0 as the direction argument instead of 1 or 2, and
                    ' record end code "9999" with the error status 9.
                    HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, Now, Now, 0, "", 0, "", 0, "9999", 9)
                End If

            Catch ex2 As Exception
                'Historyエラーはインフラ系の問題なのでエラーメッセージを加工しない
                MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
            End Try
            Return ComInfo

        Catch ex As Exception
            ' Any other exception is first written to history, then rethrown wrapped with the
            ' initialization prefix, its message and its stack trace, so the caller receives no
            ' ComInfo on this path.
            Try
                If blnHistoryRecFlg = True Then
                    HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, Now, Now, 0, "", 0, "", 0, "9999", 9)
                End If

            Catch ex2 As Exception
                'Historyエラーはインフラ系の問題なのでエラーメッセージを加工しない
                MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
            End Try
            'CommunicationException以外の例外は上位に渡す
            Throw New System.Exception("通信の初期化失敗：" & ex.Message & vbCrLf & ex.StackTrace)


        End Try

    End Function

    '==========================================================================
    ' Function Name : createRunFile
    ' Parameter     : FilePath As String (I)作成ファイルパス
    ' Return        : なし
    ' Function      : 中エラーファイルを作成する
    ' Histroy       : 2011/02/15 新規作成 
    '                 2011/04/06 中表示プログラムIT2NewDispの使用廃止
    '==========================================================================
    Private Sub createRunFile(ByVal FilePath As String)
        ' A failure to create the file is swallowed. The caller then starts the external display
        ' anyway, without the marker it watches.
        Try
            ' File.Create makes an empty file or truncates an existing one. The Using block closes
            ' the handle at once, so the file can be deleted later at the end of the transfer.
            Using fs As System.IO.FileStream = System.IO.File.Create(FilePath)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    '==========================================================================
    ' Function Name : RecvCommunication
    ' Parameter     : dispFlg (I)表示の有無
    ' Return        : Function 1: STOP  0:Success
    ' Function      : データの受信処理を行う
    ' Histroy       : 2007/xx/xx 新規作成   
    '                 2010/06/22 ARGOで複数ファイル受信対応 Argo20100622対応で合わせこみ修正
    '==========================================================================
    Public Function RecvCommunication(Optional ByVal dispFlg As Boolean = False) As clsCommunicationInfo
        ' When True, progress is shown by the in-process DispThread. When False, it is shown by
        ' the external program with the RunCom marker.
        Dim ErrFlg As Boolean = True  '表示スレッド使用フラグ
        ' Records whether a display was actually started, so the Catch block stops only a display
        ' that exists.
        Dim DispStarted As Boolean = False
        Try
            '受信処理開始
            log.DEBUG("[RCV]:受信処理開始")
            log.DEBUG("[RCV]:通信プロトコル-" & ComInfo.P_PROTOCOL)

            Dim ConfDir As String
            ' The conf directory sits two levels above the XML directory. The two switch files
            ' there override the caller's wishes on every call.
            ConfDir = System.IO.Path.GetFullPath(System.IO.Path.Combine(ComInfo.P_XML_DIR, "..\..\conf"))
            ' NonDisplay.xml turns the display off even when the caller asked for it, and this
            ' check wins over NewDisplay.xml, because dispFlg gates both modes.
            If System.IO.File.Exists(ConfDir & NonDisplayFile) Then dispFlg = False
            If System.IO.File.Exists(ConfDir & NewDisplayFile) Then ErrFlg = False

            '受信開始時間を取得
            ComInfo.R_PROC_START_DATE = Now

            '表示スレッド開始
            If dispFlg = True Then
                ' The marker file is created before the external program starts, so that program
                ' finds it already present when it starts.
                If ErrFlg = False Then
                    Try
                        createRunFile(WkDir & RunCom)
                        System.Diagnostics.Process.Start(BinDir & NewDispExe)
                    Catch ex As Exception
                    End Try
                Else
                    '表示スレッドを開始する
                    DispThread.DisplayStartProc()
                    ' The pause gives the display thread time to start before the transfer begins.
                    ' Receive waits 1 second here and send waits 2 seconds.
                    System.Threading.Thread.Sleep(1000) 'デッドロック防止用
                End If
                ' This is set only after one of the display modes has been started. An exception
                ' before this point skips display cleanup.
                DispStarted = True
            End If

            '通信毎に処理を変更
            Select Case ComInfo.P_PROTOCOL
                ' Each helper records its outcome in ComInfo instead of returning a value. Only
                ' the FILE helper lets exceptions escape to the Catch below.
                Case "JX_PRIVANO"
                    'ACMS通信において受信処理を行う
                    RecvPrivano()
                Case "JX_ARGO"
                    'ARGO通信において請求通知書受信処理を行う
                    RecvArgo()
                Case "JX_NEO"
                    'NEO通信において請求通知書受信処理を行う
                    RecvNeo()
                Case "FILE"
                    'デバック用のファイル通信において請求通知書受信処理（クリア）を行う
                    RecvDebugFile()
                    ' After the debug receive the flag is forced to True, so a debug receive that
                    ' returns normally is always recorded as a success.
                    ComInfo.R_PROC_ERR_FLG = True

                    '古い関数を呼んでいる場合のため
                Case "TRANS"
                    ' TRANS transfers nothing but is recorded as a success. The history below then
                    ' depends on whatever end code and file count ComInfo already holds.
                    ComInfo.R_PROC_ERR_FLG = True
                    'なにもなし
                Case Else
                    '通信未定義
                    log.DEBUG("[RCV]:通信設定（使用プロトコル定義なし）")
                    ' An unknown protocol is not thrown. It returns with the flag False, and a
                    ' failure history row is still written below.
                    ComInfo.R_PROC_ERR_MSG = "通信設定にて使用できないプロトコルが設定されています"
                    ComInfo.R_PROC_ERR_FLG = False
            End Select

            '受信終了時間を取得
            ComInfo.R_PROC_END_DATE = Now

            '履歴へ書込み	2011/12/16 ARGOで複数ファイル受信対応 Argo20100622対応で合わせこみ修正
            If blnHistoryRecFlg = True Then
                ' On success, the last three characters of the end code choose the layout. For
                ' example, "72000" ends in "000" and gives a single summary row, while "72100"
                ' ends in "100" and gives one row per received file.
                If ComInfo.R_PROC_ERR_FLG = True Then
                    '終了コードが0で終わるもの(0,A,B,2000等)は成功
                    If Right(ComInfo.R_PROC_END_CODE, 3) = "000" Then
                        ' The summary row carries no file details, only the protocol, times, end
                        ' code and status 0.
                        Try
                            '正常取得を行った際は終了コードの登録を行う
                            HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, "", 0, "", 0, ComInfo.R_PROC_END_CODE, 0)
                        Catch ex2 As Exception
                            'Historyエラーはインフラ系の問題なのでエラーメッセージを加工しない
                            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                        End Try
                    Else
                        ' Each file row records the data kind, record count, path and size from
                        ' RESULT(i), all with the session's shared end code.
                        Try
                            'ファイル毎の履歴
                            Dim i As Integer
                            ' If R_FILE_COUNT is 0, the range 0 To -1 is empty and no history row
                            ' is written for this success.
                            For i = 0 To CInt(ComInfo.R_FILE_COUNT - 1)
                                ' CLng converts the record count and file size stored in
                                ' RESULT(i). A value that cannot convert throws here, and the
                                ' surrounding Try turns that into the message box.
                                HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, ComInfo.RESULT(i).FILE_DATA_KIND, CLng(ComInfo.RESULT(i).RECORD_COUNT), ComInfo.RESULT(i).FILE_PATH, 0, ComInfo.R_PROC_END_CODE, 0, CLng(ComInfo.RESULT(i).FILE_SIZE))
                            Next

                        Catch ex2 As Exception
                            'Historyエラーはインフラ系の問題なのでエラーメッセージを加工しない
                            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                        End Try
                    End If
                Else
                    '終了コードが9で終わるもの(9,9999等)は失敗 : 2010/01/30
                    Try
                        ' With no files counted, RESULT(0).ERR_FLG decides between a failure row
                        ' tagged with P_DATA_KIND and a plain row with status 0.
                        If ComInfo.R_FILE_COUNT = 0 Then
                            ' ERR_FLG False on a result marks that entry as failed, matching the
                            ' session flag's convention.
                            If ComInfo.RESULT(0).ERR_FLG = False Then
                                '初期値値
                                HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, ComInfo.P_DATA_KIND, 0, "", 0, ComInfo.R_PROC_END_CODE, 9)
                            Else
                                '履歴の書き込み
                                HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, "", 0, "", 0, ComInfo.R_PROC_END_CODE, 0)
                            End If
                        Else
                            ' With files counted, each entry is written with its own END_CODE.
                            ' Failed entries carry status 9 and no record count or path, while
                            ' successful ones carry full file details.
                            Dim i As Integer
                            ' The per-file loop runs over R_FILE_COUNT entries, so RESULT must
                            ' hold at least that many items.
                            For i = 0 To CInt(ComInfo.R_FILE_COUNT - 1)
                                '履歴の書き込み
                                If ComInfo.RESULT(i).ERR_FLG = False Then
                                    '初期値値
                                    HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, ComInfo.RESULT(i).FILE_DATA_KIND, 0, "", 0, ComInfo.RESULT(i).END_CODE, 9, CLng(ComInfo.RESULT(i).FILE_SIZE))
                                Else
                                    '履歴の書き込み
                                    HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 0, ComInfo.RESULT(i).FILE_DATA_KIND, CLng(ComInfo.RESULT(i).RECORD_COUNT), ComInfo.RESULT(i).FILE_PATH, 0, ComInfo.RESULT(i).END_CODE, 0, CLng(ComInfo.RESULT(i).FILE_SIZE))
                                End If
                            Next
                        End If
                    Catch ex2 As Exception
                        'Historyエラーはインフラ系の問題なのでエラーメッセージを加工しない
                        MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                    End Try
                End If
            End If


            '表示スレッド停止
            If dispFlg = True Then
                ' Cleanup uses the same mode test as startup. It relies on ErrFlg and dispFlg
                ' staying unchanged between the two points.
                If ErrFlg = False Then
                    '表示を消す
                    Try
                        ' Deleting the marker is what tells the external display to close. Errors
                        ' are ignored, so a marker that is still locked stays in place.
                        System.IO.File.Delete(WkDir & RunCom)
                    Catch ex As Exception
                    End Try
                Else
                    '表示スレッドの停止
                    DispThread.DisplayEndProc()
                End If
                ' The display has now been stopped, so it is marked as not running before the
                ' normal return.
                DispStarted = False
            End If


            ' DispThread is released after every successful receive. A later transfer that uses
            ' the in-process display must first call initComm again to recreate it.
            DispThread = Nothing

            '受信処理終了
            log.DEBUG("[RCV]:受信処理終了")

            '戻り値を設定
            Return ComInfo

        Catch ex As Exception
            '表示スレッド停止
            If DispStarted = True Then
                ' The Catch block undoes only the display mode that was started, and it ignores
                ' errors in the cleanup so that the original exception still propagates.
                If ErrFlg = False Then
                    Try
                        System.IO.File.Delete(WkDir & RunCom)
                    Catch ex3 As Exception
                    End Try
                Else
                    Try
                        DispThread.DisplayEndProc()
                    Catch ex3 As Exception
                    End Try
                End If
            End If

            '履歴へ書込み
            If blnHistoryRecFlg = True Then
                Try
                    ' The failure row uses the saved start time but Now as the end time, because
                    ' R_PROC_END_DATE may not have been set when the exception occurred.
                    HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, Now, 0, "", 0, "", 0, "9999", 9)
                Catch ex2 As Exception
                    'Historyエラーはインフラ系の問題なのでエラーメッセージを加工しない
                    MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                End Try
            End If

            '呼び元で表示するのでエラーを上位に投げる
            Throw ex
        End Try
    End Function

    '==========================================================================
    ' Function Name : SendCommunication
    ' Parameter     : strSendDataFile (I) 送信対象ファイル名
    '                 dispFlg (I)表示の有無
    ' Return        : Function 1: STOP  0:Success
    ' Function      : データの送信処理を行う
    ' Histroy       : 2007/xx/xx 新規作成   
    '                 2010/06/22 ARGOで複数ファイル送信対応 Argo20100622対応で合わせこみ修正
    '==========================================================================
    Public Function SendCommunication(ByVal strSendDataFile As String, _
                                      Optional ByVal dispFlg As Boolean = False) As clsCommunicationInfo


        ' R_PROC_START_DATE is not reset here, so send history carries the start time set in
        ' initComm. Any exception in this method is reported through R_PROC_ERR_FLG and
        ' R_PROC_ERR_MSG by the Catch below, and ComInfo is returned.
        Dim ErrFlg As Boolean = True  '表示スレッド使用フラグ
        ' Same role as in RecvCommunication: it prevents a display from being stopped in the Catch
        ' block when none was started.
        Dim DispStarted As Boolean = False
        Try
            '送信処理開始
            log.DEBUG("[SND]:送信処理開始")
            ' The user code, protocol and data kind are logged up front, because the send result
            ' depends on all three being set by the constructor and initComm.
            log.DEBUG("[SND]:ユーザコード-" & ComInfo.P_USER_CODE)
            log.DEBUG("[SND]:通信プロトコル-" & ComInfo.P_PROTOCOL)
            log.DEBUG("[SND]:データ種-" & ComInfo.P_DATA_KIND)

            '表示スレッド開始
            Dim ConfDir As String
            ' The conf directory and both switch files are checked exactly as in
            ' RecvCommunication, so one configuration controls the display for both directions.
            ConfDir = System.IO.Path.GetFullPath(System.IO.Path.Combine(ComInfo.P_XML_DIR, "..\..\conf"))
            If System.IO.File.Exists(ConfDir & NonDisplayFile) Then dispFlg = False
            If System.IO.File.Exists(ConfDir & NewDisplayFile) Then ErrFlg = False
            If dispFlg = True Then
                If ErrFlg = False Then
                    Try
                        ' The marker is created before the external program starts, and both
                        ' failures are ignored, as on the receive side.
                        createRunFile(WkDir & RunCom)
                        System.Diagnostics.Process.Start(BinDir & NewDispExe)
                    Catch ex As Exception
                    End Try
                Else
                    '表示スレッドを開始する
                    Call DispThread.DisplayStartProc()
                    ' Send waits 2 seconds after starting the in-process display before running
                    ' the protocol.
                    System.Threading.Thread.Sleep(2000) 'デッドロック防止用
                End If
                ' It is set only once a display has been started, so the Catch block can stop
                ' exactly what was opened.
                DispStarted = True
            End If


            '通信毎に処理を変更
            Select Case ComInfo.P_PROTOCOL
                ' The protocol helpers take the file path and read P_DATA_KIND from ComInfo.
                Case "JX_PRIVANO"
                    '発注処理を行う
                    SnedPrivano(strSendDataFile)
                Case "JX_ARGO"
                    'ARGO通信において発注処理を行う
                    SnedArgo(strSendDataFile)
                ' NeoSend takes the file before the data kind, the reverse of the order used by
                ' the other protocols' runSend.
                Case "JX_NEO"
                    'NEO通信において発注処理を行う
                    SendNeo(strSendDataFile)
                ' The FILE path only records the given file as sent. Afterwards the flag is forced
                ' to True, as on the receive side.
                Case "FILE"
                    'デバック用のファイル通信
                    SendDebugFile(strSendDataFile)
                    ComInfo.R_PROC_ERR_FLG = True
                ' TRANS has no case here, so unlike receive it ends in this unknown-protocol
                ' error.
                Case Else
                    '通信未定義
                    log.DEBUG("[SND]:通信設定（使用プロトコル定義なし）")
                    ComInfo.R_PROC_ERR_MSG = "通信設定にて使用できないプロトコルが設定されています"
                    ComInfo.R_PROC_ERR_FLG = False

            End Select

            '送信終了時間を保存
            ComInfo.R_PROC_END_DATE = Now

            '履歴へ書込み(2011/12/15 ARGOで複数ファイル送信対応 Argo20100622対応で合わせこみ修正)
            If blnHistoryRecFlg = True Then
                ' On success, one row per file is written with direction 2. Unlike receive, there
                ' is no summary-row branch based on the end code.
                If ComInfo.R_PROC_ERR_FLG = True Then
                    '送信成功時
                    Try
                        'ファイル毎の履歴
                        Dim i As Integer
                        ' If R_FILE_COUNT is 0, this loop writes nothing, so a successful send
                        ' with no results leaves no history row.
                        For i = 0 To CInt(ComInfo.R_FILE_COUNT - 1)
                            HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 2, ComInfo.RESULT(i).FILE_DATA_KIND, CLng(ComInfo.RESULT(i).RECORD_COUNT), ComInfo.RESULT(i).FILE_PATH, 0, ComInfo.R_PROC_END_CODE, 0, CLng(ComInfo.RESULT(i).FILE_SIZE))
                        Next
                    Catch ex2 As Exception
                        'Historyエラーはインフラ系の問題なのでエラーメッセージを加工しない
                        MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                    End Try
                Else
                    '送信失敗時
                    Try
                        ' On failure, one row is written using the data kind from the first result
                        ' entry, with no file details and status 9.
                        HistoryObj.registCommunicationHistoryNotDBE(ComInfo.P_PROTOCOL, ComInfo.R_PROC_START_DATE, ComInfo.R_PROC_END_DATE, 2, ComInfo.RESULT(0).FILE_DATA_KIND, 0, "", 0, ComInfo.R_PROC_END_CODE, 9)
                    Catch ex2 As Exception
                        'Historyエラーはインフラ系の問題なのでエラーメッセージを加工しない
                        MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                    End Try
                End If
            End If


            '表示スレッド停止
            If dispFlg = True Then
                ' The same mode test as at startup decides whether to delete the marker or stop
                ' the display thread.
                If ErrFlg = False Then
                    '表示を消す
                    Try
                        ' The marker is deleted, and any error doing so is ignored, as in receive.
                        System.IO.File.Delete(WkDir & RunCom)
                    Catch ex As Exception
                    End Try
                Else
                    '表示スレッドの停止
                    Call DispThread.DisplayEndProc()
                End If
                ' The display is marked stopped. DispThread is kept here, unlike in receive, so it
                ' remains available after a send.
                DispStarted = False
            End If

            '戻り値を設定
            log.DEBUG("[SND]:送信処理終了")

            ' On the normal path the caller gets ComInfo holding the flag, message and results
            ' left by the protocol helper.
            Return ComInfo
        Catch ex As Exception
            '表示スレッド停止
            If DispStarted = True Then
                ' On an exception, only the display mode that was actually started is undone, with
                ' errors in that cleanup ignored.
                If ErrFlg = False Then
                    Try
                        System.IO.File.Delete(WkDir & RunCom)
                    Catch ex3 As Exception
                    End Try
                Else
                    Try
                        Call DispThread.DisplayEndProc()
                    Catch ex3 As Exception
                    End Try
                End If
            End If
            'エラー処理を抜ける
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ComInfo.R_PROC_ERR_FLG = False
            Return ComInfo
        End Try
    End Function

    '==========================================================================
    ' Function Name : RecvDebugFile
    ' Parameter     :  なし
    ' Return        : なし
    ' Function      :                   
    '                                  
    ' Histroy       : 2009/09/14 新規作成
    '==========================================================================
    Private Sub RecvDebugFile()
        ' Kept outside the Try so the whole listing is available while building results.
        Dim files As String()

        Try
            Dim myMessage As clsCommunicationInfo.COMM_RESULT
            myMessage = New clsCommunicationInfo.COMM_RESULT
            ' The debug input directory is "..\wk\data" relative to the value returned by
            ' ComInfo.getMyPath(). Directory.GetFiles throws if that directory does not exist.
            Dim FilePath As String = System.IO.Path.Combine(ComInfo.getMyPath(), "..\wk\data")

            'Disk内のFileを読み込む
            files = System.IO.Directory.GetFiles(FilePath)

            'ファイルが無かった場合
            If files.Length = 0 Then
                ' With no files, "72000" ends in "000", so RecvCommunication writes one summary
                ' history row for it.
                ComInfo.R_PROC_END_CODE = "72000"　'注文ファイルがなかった
                ComInfo.R_PROC_ERR_FLG = True
                ' Only the empty case sets R_FILE_COUNT here.
                ComInfo.R_FILE_COUNT = 0
            Else
                'ファイルがあった場合
                ComInfo.R_PROC_END_CODE = "72100"　'発注ファイル読込処理成功
                ' With files present, "72100" does not end in "000", so RecvCommunication takes
                ' the per-file history branch.
                ComInfo.R_PROC_ERR_FLG = True


                'ファイルの数だけ
                Dim i As Integer
                ' GetFiles lists only the top level of the directory, so files in subfolders are
                ' not picked up.
                For i = 0 To files.Length - 1
                    '保持情報を初期化(2011/12/15 ARGOで複数ファイル送信対応 Argo20100622対応で合わせこみ修正)
                    myMessage = New clsCommunicationInfo.COMM_RESULT

                    'ファイル情報を直接設定する
                    myMessage.FILE_PATH = files(i)
                    ' A new result is built for each file, so no fields carry over from the
                    ' previous file. The size is read from the file as it is now.
                    myMessage.FILE_SIZE = New System.IO.FileInfo(files(i)).Length
                    ' The data kind is the first three characters of the file name, so
                    ' "ABCxyz.txt" gives "ABC". A name shorter than three characters makes
                    ' Substring throw, and that exception reaches RecvCommunication.
                    myMessage.FILE_DATA_KIND = System.IO.Path.GetFileName(files(i)).Substring(0, 3)
                    myMessage.ERR_FLG = True
                    myMessage.END_DATE = Now
                    myMessage.END_CODE = "72100"
                    ' Every file is recorded as a success with end code "72100", through addResult
                    ' on the shared ComInfo.
                    ComInfo.addResult(myMessage)
                Next

            End If

        Catch ex As Exception
            '上位にエラーを投げる
            Throw ex
        End Try
    End Sub
    '==========================================================================
    ' Function Name : SendDebugFile
    ' Parameter     : strDataFile As String (I)ファイル名称
    ' Return        : なし
    ' Function      :                   
    '                                  
    ' Histroy       : 2009/09/14 新規作成
    '==========================================================================
    Private Sub SendDebugFile(ByVal strDataFile As String)

        ' Any exception is rethrown to SendCommunication, whose Catch turns it into a failure flag
        ' and message.
        Try

            Dim myMessage As clsCommunicationInfo.COMM_RESULT
            myMessage = New clsCommunicationInfo.COMM_RESULT
            ' This path is built but not used when recording the result.
            Dim FilePath As String = System.IO.Path.Combine(ComInfo.getMyPath(), "..\wk")

            '発注処理成功
            ComInfo.R_PROC_END_CODE = "74100"　
            ' "74100" reaches SendCommunication as a success, so one history row is written for
            ' each added result.
            ComInfo.R_PROC_ERR_FLG = True 'エラーフラグ ON

            '保持情報を初期化(2011/12/15 ARGOで複数ファイル送信対応 Argo20100622対応で合わせこみ修正)
            myMessage = New clsCommunicationInfo.COMM_RESULT

            'ファイル情報を直接設定する
            myMessage.FILE_PATH = System.IO.Path.GetFullPath(strDataFile)
            ' FileInfo.Length throws if the file does not exist. SendCommunication then reports
            ' it through the error flag and message.
            myMessage.FILE_SIZE = New System.IO.FileInfo(strDataFile).Length
            ' The data kind comes from P_DATA_KIND, set in initComm, rather than from the file
            ' name as on the receive side.
            myMessage.FILE_DATA_KIND = ComInfo.P_DATA_KIND
            myMessage.ERR_FLG = True
            myMessage.END_DATE = Now
            myMessage.END_CODE = "74100"  '発注処理成功
            ' Exactly one result is added for the single file named by the caller.
            ComInfo.addResult(myMessage)

        Catch ex As Exception
            '上位にエラーを投げる
            Throw ex
        End Try
    End Sub

    '==========================================================================
    ' Function Name : RecvPrivano
    ' Parameter     : なし
    ' Return        : なし
    ' Function      : 
    ' Histroy       : 2010/01/29 新規作成
    '
    '==========================================================================
    Private Sub RecvPrivano()
        ' Failures are reported only through ComInfo. This helper never throws, so
        ' RecvCommunication continues to the history step.
        Try
            '初期化確認
            If IsNothing(CommPrivano) = True Then
                'システムエラーログ(初期化が行われていない)
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ' The protocol object is missing when initComm chose another protocol or failed
                ' before creating it. This is reported as a system error instead of a null
                ' reference.
                ComInfo.R_PROC_ERR_FLG = False
                Return
            End If
            '受信処理
            Try
                ' The result is not copied back here; CommPrivano was constructed with this same
                ' ComInfo instance.
                CommPrivano.runRecv()

            Catch ex As CommunicationException
                'ControlLIB個別のエラー
                ComInfo.R_PROC_ERR_MSG = ex.Message
                ' A CommunicationException keeps its own message, while any other exception gets
                ' the unexpected-error prefix and its stack trace.
                ComInfo.R_PROC_ERR_FLG = False

            Catch ex As Exception
                '想定外のエラー
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ComInfo.R_PROC_ERR_FLG = False
            End Try
        Catch ex As Exception
            'エラー処理を抜ける
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ' The outer handler catches anything raised outside the inner Try, using the same
            ' unexpected-error format.
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub

    '==========================================================================
    ' Function Name : SnedPrivano
    ' Parameter     : strSendDataFile As String(I)送信対象ファイルパス
    ' Return        : なし
    ' Function      : 
    ' Histroy       : 2010/01/29 新規作成
    '
    '==========================================================================
    Private Sub SnedPrivano(ByVal strDataFile As String)
        ' This is the send counterpart of RecvPrivano, with the same missing-object check and the
        ' same two-level error capture.
        Try
            '初期化確認
            If IsNothing(CommPrivano) = True Then
                'システムエラーログ(初期化が行われていない)
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ' An uninitialized protocol object gives a failure flag, so SendCommunication
                ' writes a failure history row.
                ComInfo.R_PROC_ERR_FLG = False
                Return
            End If

            '送信処理
            Try
                ' It passes the data kind first, then the file path.
                CommPrivano.runSend(ComInfo.P_DATA_KIND, strDataFile)

            Catch ex As CommunicationException
                'ControlLIB個別のエラー
                ComInfo.R_PROC_ERR_MSG = ex.Message
                ' The library's own message is passed through unchanged.
                ComInfo.R_PROC_ERR_FLG = False

            Catch ex As Exception
                '想定外のエラー
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ' Any other exception gets the unexpected-error prefix and its stack trace.
                ComInfo.R_PROC_ERR_FLG = False
            End Try
        Catch ex As Exception
            '想定外エラー
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ' The outer handler captures errors from outside the inner Try in the same format.
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub
    '==========================================================================
    ' Function Name : RecvArgo
    ' Parameter     :  なし
    ' Return        : なし
    ' Function      :                   
    '                                  
    ' Histroy       : 2007/xx/xx 新規作成   
    '                 2010/06/22 ARGOで複数ファイル受信対応 Argo20100622対応で合わせこみ修正
    '==========================================================================
    Private Sub RecvArgo()
        ' This receive helper uses the ARGO object built by initComm and reports only through
        ' ComInfo, never by throwing.
        Try
            '初期化確認
            If IsNothing(CommJXC) = True Then
                'システムエラーログ(初期化が行われていない)
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ' A missing ARGO object, because initComm did not select JX_ARGO, becomes a
                ' system-error failure.
                ComInfo.R_PROC_ERR_FLG = False
                Return
            End If

            '受信処理を実行
            Try
                ' Results come back through the ComInfo the object was constructed with, not
                ' through a return value.
                CommJXC.runRecv()

            Catch ex As CommunicationException
                'ControlLIB個別のエラー
                ComInfo.R_PROC_ERR_MSG = ex.Message
                ' The library's message is kept as it is.
                ComInfo.R_PROC_ERR_FLG = False

            Catch ex As Exception
                '想定外のエラー
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ' Any other exception is prefixed and gets its stack trace.
                ComInfo.R_PROC_ERR_FLG = False
            End Try
        Catch ex As Exception
            'エラー処理を抜ける
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ' The outer handler covers errors outside the inner Try.
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub

    '==========================================================================
    ' Function Name : SnedArgo
    ' Parameter     : strSendDataFile As String (I)送信ファイル名
    ' Return        :  なし
    ' Function      :                   
    '                                  
    ' Histroy       : 2007/xx/xx 新規作成   
    '                 2010/06/22 ARGOで複数ファイル送信対応 Argo20100622対応で合わせこみ修正     
    '==========================================================================
    Private Sub SnedArgo(ByVal strDataFile As String)
        ' This is the ARGO send helper. It mirrors SnedPrivano, with the same argument order, data
        ' kind then file path.
        Try
            '初期化確認
            If IsNothing(CommJXC) = True Then
                'システムエラーログ(初期化が行われていない)
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ' A missing ARGO object is reported as a system error.
                ComInfo.R_PROC_ERR_FLG = False
                Return
            End If

            '送信処理を実行
            Try
                ' The file is sent with the data kind chosen in initComm.
                CommJXC.runSend(ComInfo.P_DATA_KIND, strDataFile)

            Catch ex As CommunicationException
                'ControlLIB個別のエラー
                ComInfo.R_PROC_ERR_MSG = ex.Message
                ' The library's message is passed through unchanged.
                ComInfo.R_PROC_ERR_FLG = False

            Catch ex As Exception
                '想定外のエラー
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ' Any other exception gets the prefix and its stack trace.
                ComInfo.R_PROC_ERR_FLG = False
            End Try
        Catch ex As Exception
            'エラー処理を抜ける
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ' The outer handler uses the same format.
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub

    '==========================================================================
    ' Function Name : RecvNeo
    ' Parameter     :  なし
    ' Return        : なし
    ' Function      :                   
    '                                  
    ' Histroy       : 2010/01/29 対応
    '
    '==========================================================================
    Private Sub RecvNeo()
        ' The NEO receive helper follows the same missing-object check and error capture as the
        ' other protocols.
        Try
            '初期化確認
            If IsNothing(CommNeo) = True Then
                'システムエラーログ(初期化が行われていない)
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ' A missing NEO object is reported as a system error.
                ComInfo.R_PROC_ERR_FLG = False
                Return
            End If

            '受信処理を実行
            Try
                ' NeoReceive is called with an empty string argument. Results reach ComInfo
                ' through the instance shared in initComm.
                CommNeo.NeoReceive("")

            Catch ex As CommunicationException
                'ControlLIB個別のエラー
                ComInfo.R_PROC_ERR_MSG = ex.Message
                ' The library's message is passed through unchanged.
                ComInfo.R_PROC_ERR_FLG = False

            Catch ex As Exception
                '想定外のエラー
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ' Any other exception gets the prefix and its stack trace.
                ComInfo.R_PROC_ERR_FLG = False
            End Try
        Catch ex As Exception
            'エラー処理を抜ける
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ' The outer handler uses the same format.
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub

    '==========================================================================
    ' Function Name : SendNeo
    ' Parameter     : strSendDataFile As String (I)送信ファイル名
    ' Return        : なし
    ' Function      :                   
    '                                  
    ' Histroy       : 2010/01/29 対応
    '
    '==========================================================================
    Private Sub SendNeo(ByVal strDataFile As String)
        ' The NEO send helper reports failures only through ComInfo.
        Try
            '初期化確認
            If IsNothing(CommNeo) = True Then
                'システムエラーログ(初期化が行われていない)
                ComInfo.R_PROC_ERR_MSG = "システムエラー：初期化処理が行われていません"
                ' A missing NEO object is reported as a system error.
                ComInfo.R_PROC_ERR_FLG = False
                Return
            End If

            '送信処理を実行
            Try

                ' The argument order here is file first, then data kind, the opposite of the ARGO
                ' and PRIVANO runSend calls.
                CommNeo.NeoSend(strDataFile, ComInfo.P_DATA_KIND)

            Catch ex As CommunicationException
                'ControlLIB個別のエラー
                ComInfo.R_PROC_ERR_MSG = ex.Message
                ' The library's message is passed through unchanged.
                ComInfo.R_PROC_ERR_FLG = False

            Catch ex As Exception
                '想定外のエラー
                ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
                ' Any other exception gets the prefix and its stack trace.
                ComInfo.R_PROC_ERR_FLG = False
            End Try
        Catch ex As Exception
            'エラー処理を抜ける
            ComInfo.R_PROC_ERR_MSG = "想定外エラー：" & ex.Message & vbCrLf & ex.StackTrace
            ' The outer handler uses the same format.
            ComInfo.R_PROC_ERR_FLG = False
        End Try
    End Sub

    '==========================================================================
    ' Function Name : CommErrProc
    ' Parameter     : なし
    ' Return        : Function 1: STOP  0:Success
    ' Function      : 通信エラー時の対応
    ' Histroy       :  2011/10/24
    '==========================================================================
    '通信毎に処理を変更
    Public Function CommErrProc() As Integer
        ' Only JX_PRIVANO has error handling. Every other protocol, including JX_NEO, returns 0
        ' without doing anything. A missing PRIVANO instance is thrown here, not reported through the
        ' flag.
        Try

            ' The dispatch relies on P_PROTOCOL as set by the last initComm.
            Select Case ComInfo.P_PROTOCOL
                Case "JX_PRIVANO"
                    ' The exception thrown here is caught at the end of this method and rethrown
                    ' wrapped. The caller sees the error-handling failure prefix followed by this
                    ' message and a stack trace.
                    If IsNothing(CommPrivano) = True Then Throw New System.Exception("ACMS通信初期化が行われていません")
                    '通信中エラー時の処理
                    CommPrivano.privanoCommErrProc()
                Case "JX_ARGO"
                    'なにもなし
                Case "FILE"
                    'なにもなし
                Case "TRANS"
                    'なにもなし
                Case Else
                    'なにもなし
            End Select

            ' Returns 0 on every path that does not throw. No path returns 1.
            Return 0
        Catch ex As System.Exception
            ' Every failure, including one raised by privanoCommErrProc, leaves this method as a
            ' new System.Exception with the message and stack trace appended.
            Throw New System.Exception("通信エラー時の対応処理失敗：" & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

End Class
