' Runs one HTTPS send or receive exchange for the current chain and vendor codes and writes its
' outcome to the command history. HTTPSControlProc first calls LPblnInit, which copies connection,
' authentication, encoding and file-name settings from the definition files into the shared
' HTTPLIB InArg and into ITB099.strFilePath. It then hands control to LPblnSend, LPblnReceive or
' LPblnreReceive. Each exchange builds strStatus as a three-character server status followed by a
' one-digit step code, and history is written with it on success and failure alike. Receives save
' their command number with an OK or NG status in a command-number table, so a failed download can
' be fetched again on a later run.
Imports System
Imports System.Text
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.IO

Imports HTTPLIB.ClsHTTP
Imports CylaNor.CLS
Imports IT2logger.clsLOG
Imports ITZP.ClsITZ99Z

''' <summary>
''' strStatus, strItem and intEncod are instance fields filled during HTTPSControlProc; strItem and
''' intEncod are assigned only in LPblnInit, so the exchange methods depend on it having run first.
''' </summary>
Public Class ClsITB041
    ''' <summary>
    ''' Definition file with the connection rows; LPblnInit reads it and drops it again once its row
    ''' loop has finished.
    ''' </summary>
    Private Const c_XmlCon As String = "CFHTTPS"            '定義ファイルID(HTTPS関連ファイル)
    ''' <summary>
    ''' Send/receive file definitions; LPblnInit filters them by chain, vendor, direction, part
    ''' number 1 and file ID.
    ''' </summary>
    Private Const c_XmlFile As String = "CFSNDRCV"          '定義ファイルID(送受信ファイル)
    ''' <summary>
    ''' Also used as the table name of the command-number file and as the module name passed to
    ''' logging and message boxes.
    ''' </summary>
    Private Const c_XmlCmdNo As String = "ClsITB041"       '定義ファイルID(グローバルコマンド番号)
    ''' <summary>
    ''' Custom conversion file, looked up under the XML path in a folder named after the chain ID.
    ''' </summary>
    Private Const c_XmlEncod As String = "ITCTENCD.xml"     'XML文字コード変換情報
    ''' <summary>
    ''' OK and NG are the values stored in CB041_STATUS; an NG entry makes the next normal receive
    ''' take the retry path.
    ''' </summary>
    Private Const c_strSTATUS_OK As String = "OK"           'ステータスOK
    Private Const c_strSTATUS_NG As String = "NG"           'ステータスNG
    ''' <summary>
    ''' LPblnIsSetCmdNo accepts these three file IDs for command-number recording, and when
    ''' p_strVersion is "NSK" each has its own ITB099 conversion routine on receive.
    ''' </summary>
    Private Const c_strFILE_ID_J As String = "TJYFMT"            '在庫配信
    Private Const c_strFILE_ID_S As String = "TSYFMT"            '新商配信
    Private Const c_strFILE_ID_K As String = "TIYFMT"            '価格配信

    'ITZ99Z
    Private ITZ99Z As ITZP.ClsITZ99Z

    'ITB099共用クラスポインタ
    Private ITB099 As ClsITB099

    'ステータス文字列
    Private strStatus As String

    '項目文字列
    Private strItem As String

    'テキストファイル文字コード変換情報
    Private intEncod As Integer

    '****************************************************************************
    ' Function  : New
    ' Overview  : コンストラクタ
    ' Arguments : None
    ' Retuen    : None
    ' Create    : 2010/10/01
    ' Update    : 
    '****************************************************************************
    Public Sub New()
        ' The parameterless constructor builds its own helper objects instead of sharing a
        ' caller's.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITB099 = New ClsITB099
        ' When no system configuration tables exist yet, fixed chain and vendor codes are set and
        ' GetConfFile is called, so the later lookups have codes to filter on.
        If ITZ99Z.p_ITZ09E.p_dsSysConf.Tables.Count = 0 Then
            ITZ99Z.p_strChainCD = "53854455"
            ITZ99Z.p_strVenderCD = "111111"
            ITZ99Z.p_ITZ09E.p_strChainID = "53854455"
            ITZ99Z.p_ITZ09E.GetConfFile()
        End If
        ' ITZ09G is created only if the ITZ99Z instance does not already hold one, with the same
        ' fixed codes.
        If IsNothing(ITZ99Z.p_ITZ09G) = True Then
            ITZ99Z.p_ITZ09G = New ITZP.ClsITZ09G(ITZ99Z.p_ITZ09D, "53854455", "111111")
        End If

    End Sub
    '****************************************************************************
    ' Function  : New
    ' Overview  : コンストラクタ
    ' Arguments : paraITZ99Z   - ITZ99Zクラス
    '             paraITB099   - ITB099クラス
    ' Retuen    : None
    ' Create    : 2010/10/01
    ' Update    : 
    '****************************************************************************
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITB099 As ClsITB099)
        ' Both objects are kept as references, so HTTPLIB settings, configuration datasets and
        ' ITB099.strFilePath written by this class are seen by the caller as well.
        ITZ99Z = paraITZ99Z
        ITB099 = paraITB099
    End Sub
    '****************************************************************************
    ' Function  : HTTPSControlProc
    ' Overview  : 送受信制御処理
    ' Arguments : None
    ' Retuen    : True - 成功, False -失敗
    ' Create    : 2010/10/01
    ' Update    : 
    '****************************************************************************
    Public Function HTTPSControlProc() As Boolean

        Dim strEndDateTime As Date          '終了日時

        'Add 2011/01/14 見直し対応 ---(S)
        Dim strURL As String
        'Add 2011/01/14 見直し対応 ---(E)

        '開始日時
        Dim strStartDateTime As Date = Now

        'ステータス初期化
        strStatus = "000"

        '送受信型(1 - 送信, 2 - 受信)
        Dim strTyp As String = IIf(ITB099.strProcMode = "SND", "2", "1")

        '再処理フラグ
        Dim strReR_R As String = IIf(ITB099.strReRunMode = "R", "1", "0")
        ' strReR_RB keeps the rerun flag as requested for the history record, because strReR_R may
        ' be forced to "1" below. strTyp is "2" for SND and "1" otherwise, and the Select below
        ' treats "1x" as receive and "2x" as send.
        Dim strReR_RB As String = strReR_R

        ' strPreStatus names the CB041_STATUS whose saved command number LPblnreReceive fetches
        ' again.
        Dim strPreStatus As String

        ' A normal receive becomes a retry when the table still holds an NG command number for
        ' this chain, vendor and file ID; LPstrGetPrvCmdNo returns "-1" when none is pending.
        ' Because And does not short-circuit, this lookup also runs in send mode.
        If strTyp = "1" And ITB099.strReRunMode <> "R" And LPstrGetPrvCmdNo(c_strSTATUS_NG) <> "-1" Then
            strReR_R = "1"
            strPreStatus = c_strSTATUS_NG
        ElseIf strTyp = "1" And ITB099.strReRunMode = "R" Then
            ' A requested rerun of a receive fetches again the command last recorded as OK.
            strPreStatus = c_strSTATUS_OK
        End If
        '初期処理
        If LPblnInit() = True Then

            ' The case key joins direction and retry flag: a receive with an NG retry pending
            ' gives "1" & "1" = "11" and goes to LPblnreReceive.
            Select Case strTyp & strReR_R

                Case "10"

                    '受信の場合
                    If LPblnReceive() = False Then
                        GoTo ErrPoint
                    End If

                Case "11"

                    '受信(再処理)の場合
                    If LPblnreReceive(strPreStatus) = False Then
                        GoTo ErrPoint
                    End If

                ' Send mode runs LPblnSend whether or not a rerun was requested; the flag only
                ' reaches the history record.
                Case "20", "21"

                    '送信(通常/再処理)の場合
                    If LPblnSend() = False Then
                        GoTo ErrPoint
                    End If

            End Select

            ' The URL is cut by byte length to 100 bytes with LenB/LeftB before it goes into the
            ' history record.
            If ITZ99Z.p_ITZ09A.LenB(ITZ99Z.p_HTTPLIB.InArg.Url) > 100 Then
                strURL = ITZ99Z.p_ITZ09A.LeftB(ITZ99Z.p_HTTPLIB.InArg.Url, 100)
            Else
                strURL = ITZ99Z.p_HTTPLIB.InArg.Url
            End If

            '終了日時
            strEndDateTime = Now

            '履歴書き込み 
            ITZ99Z.p_ITZ09F.WriteCMHistory(strStartDateTime, strEndDateTime, _
                                          ITB099.lngCMHNO, "", strURL, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, strTyp, strStatus, 0, strReR_RB)
            Return True
        End If

' Reached when LPblnInit fails or an exchange method returns False; after a failed init strStatus
' is still "000".
ErrPoint:
        'ステータスエラー'履歴書き込み 

        Try
            ' Here reading the URL sits in a Try, so any exception leaves an empty URL and the
            ' history record is still written.
            If ITZ99Z.p_ITZ09A.LenB(ITZ99Z.p_HTTPLIB.InArg.Url) > 100 Then
                strURL = ITZ99Z.p_ITZ09A.LeftB(ITZ99Z.p_HTTPLIB.InArg.Url, 100)
            Else
                strURL = ITZ99Z.p_HTTPLIB.InArg.Url
            End If

        Catch ex As Exception
            strURL = String.Empty

        End Try

        '終了日時
        strEndDateTime = Now

        '履歴書き込み 
        ITZ99Z.p_ITZ09F.WriteCMHistory(strStartDateTime, strEndDateTime, _
                                      ITB099.lngCMHNO, "", strURL, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, strTyp, strStatus, 0, strReR_RB)

        Return False

    End Function
    '****************************************************************************
    ' Function  : LPstrGetPrvCmdNo
    ' Overview  : コマンド番号ファイル読込み
    ' Arguments : None
    ' Retuen    : コマンド番号文字列
    ' Create    : 2010/10/01
    ' Update    : 
    '****************************************************************************
    Private Function LPstrGetPrvCmdNo() As String
        Dim ITB09E As ITZP.ClsITZ09E            'ITZ09Eポインタ
        Dim strSELECT As String                 'ＳＥＬＥＣＴ条件
        Dim drwResults() As DataRow             'ロウコレクション

        ITB09E = ITZ99Z.p_ITZ09E

        ' Returns an empty string when the command-number file cannot be loaded or no row matches;
        ' otherwise the CB041_CMD_NO of the first matching row.
        If ITB09E.GetConfFile("", "", c_XmlCmdNo) = True Then
            'コマンド番号テーブルがある場合

            'SELECTロウを収集
            strSELECT = "CB041_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSELECT = "CB041_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            drwResults = ITB09E.p_dsModConf.Tables(c_XmlCmdNo).Select(strSELECT)
        Else
            'コマンド番号テーブルがない場合

            Return String.Empty
        End If
        ITB09E = Nothing

        If drwResults.Length = 0 Then

            'コマンド番号なしの場合

            Return String.Empty
        End If
        'コマンド番号取得

        Return drwResults(0)("CB041_CMD_NO")

    End Function
    '****************************************************************************
    ' Function  : LPblnSend
    ' Overview  : コマンド送信処理
    ' Arguments : None
    ' Retuen    : True - 送信成功, False -送信失敗
    ' Create    : 2010/10/01
    ' Update    : 
    '****************************************************************************
    Private Function LPblnSend() As Boolean

        Dim strCmdNo As String      '送信コマンド番号
        Dim strMsgSeq As String     '送信コマンド連番
        Dim strdfCmdNo As String    'デファレント用送信コマンド番号

        '送信コマンド発行
        strCmdNo = ITZ99Z.p_HTTPLIB.GetCmdNo()
        ' Sending takes two steps: HttpStartSend opens the exchange and its OutArg.MsgSeq must be
        ' quoted by HttpSend. A failure of the call itself is recorded as "0001".
        If ITZ99Z.p_HTTPLIB.HttpStartSend(strCmdNo, strItem) = False Then
            'エラーの場合

            strStatus = "0001"              'ステータス
            Return False
        End If

        'ステータス取得
        strStatus = ITZ99Z.p_HTTPLIB.OutArg.Status
        'メッセージシーケンス番号
        strMsgSeq = ITZ99Z.p_HTTPLIB.OutArg.MsgSeq
        'ステータスチェック(200以外の場合エラー)
        If Val(strStatus) <> 200 Then
            '送信失敗

            strStatus += "1"
            ' A non-200 start status keeps the server code and appends 1, e.g. "500" becomes
            ' "5001".
            Return False
        End If
        '送信コマンド発行
        strCmdNo = ITZ99Z.p_HTTPLIB.GetCmdNo()
        ' HttpSend uses a fresh command number from GetCmdNo; a 200 reply gives "2000", any other
        ' status gets suffix 9.
        If ITZ99Z.p_HTTPLIB.HttpSend(strCmdNo, strItem, strMsgSeq) = True Then
            'ステータス取得
            strStatus = ITZ99Z.p_HTTPLIB.OutArg.Status
            'ステータスチェック(200以外の場合エラー)
            If Val(strStatus) <> 200 Then
                '送信失敗

                strStatus += "9"
                Return False
            Else
                '送信成功

                strStatus += "0"
                Return True
            End If
        Else
            '送信失敗

            strdfCmdNo = strCmdNo

            'ステータス取得コマンド発行
            strCmdNo = ITZ99Z.p_HTTPLIB.GetCmdNo()
            'ステータス取得コマンド
            If ITZ99Z.p_HTTPLIB.HttpGetStatus(strCmdNo, strItem, strdfCmdNo) = False Then
                'エラーの場合

                strStatus = "0001"
                Return False
            End If
            ' When HttpSend itself fails, the status of that failed command (strdfCmdNo) is
            ' requested under yet another command number. The outer 200 only means the query
            ' worked; the send's own result is in GotStatus.
            Select Case Val(ITZ99Z.p_HTTPLIB.OutArg.Status)

                Case 200
                    ' Left keeps the first three characters of GotStatus, e.g. "200 OK" yields
                    ' "200", which counts as a successful send and becomes "2000".
                    strStatus = Left(ITZ99Z.p_HTTPLIB.OutArg.GotStatus, 3)
                    Select Case Val(strStatus)
                        Case 200
                            '送信成功

                            strStatus += "0"
                            Return True
                        Case Else
                            strStatus += "9"
                    End Select
                ' A status query answered with 600 is recorded as "0001" and any other code as
                ' "0009"; both paths return False.
                Case 600
                    strStatus = "0001"
                Case Else
                    strStatus = "0009"
            End Select
            Return False
        End If

    End Function
    '****************************************************************************
    ' Function  : LPblnReceive
    ' Overview  : コマンド受信処理
    ' Arguments : None
    ' Retuen    : True - 受信成功, False -受信失敗
    ' Create    : 2010/10/01
    ' Update    : 
    '****************************************************************************
    Private Function LPblnReceive() As Boolean

        Dim strCmdNo As String          '受信コマンド番号
        Dim strMsgSeq As String         '受信コマンド連番
        Dim strCustomPath As String     'カスタムファイルパス

        Dim strdfCmdNo As String        'デファレント用受信コマンド番号

        ' A NullReferenceException from GetCmdNo is shown and logged, and the method still goes on
        ' to HttpGetBulk with whatever strCmdNo holds.
        Try
            '受信コマンド発行

            strCmdNo = ITZ99Z.p_HTTPLIB.GetCmdNo()
        Catch ex As NullReferenceException
            MsgBox(ex.ToString())
            ITZ99Z.WriteLog(c_XmlCmdNo, "LPblnReceive", ex.Message)
        End Try


        If ITZ99Z.p_HTTPLIB.HttpGetBulk(strCmdNo, strItem) = True Then
            '受信した場合

            'ステータス取得

            strStatus = ITZ99Z.p_HTTPLIB.OutArg.Status
            'メッセージシーケンス番号
            strMsgSeq = ITZ99Z.p_HTTPLIB.OutArg.MsgSeq

            ' An empty Case 200 falls through to the conversion and FinishGet. Any other code adds
            ' a suffix digit: "201" becomes "2011", and e.g. "500" becomes "5009".
            Select Case Val(strStatus)

                Case 200
                Case 201
                    strStatus += "1"
                    Return False
                Case Else
                    strStatus += "9"
                    Return False
            End Select

            ' intEncod 0 selects custom conversion; any other value is a source code page
            ' converted to 932 (Shift-JIS in the comments). The source is InArg.rcvFName, the .dt0
            ' file in the work path, and the target is ITB099.strFilePath, the .dt1 file LPblnInit
            ' derived.
            Select Case intEncod

                Case 0

                    ' When p_strVersion is "NSK", each of the three file IDs has its own ITB099
                    ' routine, and a failure returns False with strStatus left at the bare server
                    ' code, e.g. "200"; no conversion runs for other file IDs.
                    If ITZ99Z.p_strVersion = "NSK" Then
                        'NSK向け文字列処理

                        Select Case ITB099.strFileID
                            Case c_strFILE_ID_J
                                If ITB099.CustomEncodeJ(ITZ99Z.p_ITZ09E, ITZ99Z.p_HTTPLIB.InArg.rcvFName, ITB099.strFilePath) = False Then
                                    Return False
                                End If
                            Case c_strFILE_ID_S
                                If ITB099.CustomEncodeS_IN(ITZ99Z.p_ITZ09E, ITZ99Z.p_HTTPLIB.InArg.rcvFName, ITB099.strFilePath) = False Then
                                    Return False
                                End If
                            Case c_strFILE_ID_K
                                If ITB099.CustomEncodeK(ITZ99Z.p_ITZ09E, ITZ99Z.p_HTTPLIB.InArg.rcvFName, ITB099.strFilePath) = False Then
                                    Return False
                                End If
                        End Select


                    Else

                        'カスタムファイルパス編集
                        strCustomPath = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
                        ' The custom file path is XMLPath, then the chain ID folder, then
                        ' ITCTENCD.xml, the same path LPblnInit builds.
                        strCustomPath = ITZ99Z.Combine(strCustomPath, c_XmlEncod)

                        'カスタムファイル作成
                        ITZ99Z.p_HTTPLIB.CustomEncode(strCustomPath, ITZ99Z.p_HTTPLIB.InArg.rcvFName, "CUSTOM", ITB099.strFilePath, "DEFAULT")

                    End If

                ' Conversion runs only after the status check has passed.
                Case Else
                    'Shift-JIS変換の場合
                    ITZ99Z.p_HTTPLIB.Encode(ITZ99Z.p_HTTPLIB.InArg.rcvFName, intEncod, ITB099.strFilePath, 932)
            End Select

            'デファレント用コマンド番号取得
            strdfCmdNo = strCmdNo

            'GetBulk成功後

            '受信コマンドリリース(FinishGet)発行
            strCmdNo = ITZ99Z.p_HTTPLIB.GetCmdNo()
            ' FinishGet releases the bulk message by its sequence number; only a 200 reply counts
            ' as a completed receive.
            If ITZ99Z.p_HTTPLIB.HttpFinishGet(strCmdNo, strItem, strMsgSeq) = True Then
                'ステータスチェック
                Select Case Val(ITZ99Z.p_HTTPLIB.OutArg.Status)

                    ' On success the GetBulk command number, not the FinishGet one, is stored as
                    ' OK, so a later rerun can fetch the same data again.
                    Case 200
                        '受信成功 終了

                        strStatus += "0"

                        '再ダウンロードのための再実行コマンド番号ステータス書込み
                        If LPblnIsSetCmdNo(ITB099.strFileID) = True Then
                            LPblnSetCmdNo(strdfCmdNo, c_strSTATUS_OK, "0")
                        End If
                        Return True

                    ' Both 201 and any other non-200 reply append 1, e.g. "200" from GetBulk
                    ' becomes "2001".
                    Case 201
                        strStatus += "1"
                    Case Else
                        strStatus += "1"
                End Select
                'ステータスチェック=200でない全ての場合
                Return False

            Else
                ' When the FinishGet call itself fails, the status ends in 2 and the GetBulk
                ' command is stored as NG, which makes the next normal receive take the retry path
                ' in HTTPSControlProc.
                strStatus += "2"

                '再ダウンロードのための再実行コマンド番号ステータス書込み
                If LPblnIsSetCmdNo(ITB099.strFileID) = True Then
                    LPblnSetCmdNo(strdfCmdNo, c_strSTATUS_NG, "0")
                End If
                'finishget失敗
                Return False
            End If
        Else
            'デファレント用コマンド番号取得
            strdfCmdNo = strCmdNo

            'getbulk失敗

            'ステータス取得コマンド発行
            strCmdNo = ITZ99Z.p_HTTPLIB.GetCmdNo()
            ' When GetBulk fails, the status of that failed command is requested under a new
            ' command number; a failed query is recorded as "0009".
            If ITZ99Z.p_HTTPLIB.HttpGetStatus(strCmdNo, strItem, strdfCmdNo) = False Then
                'エラーの場合

                strStatus = "0009"
                Return False
            End If
            Select Case Val(ITZ99Z.p_HTTPLIB.OutArg.Status)

                Case 200
                    strStatus = Left(ITZ99Z.p_HTTPLIB.OutArg.GotStatus, 3)
                    Select Case Val(strStatus)
                        ' A GotStatus of 200 for the failed bulk command gives suffix 2, e.g.
                        ' "2002", and for the three file IDs the command is saved as NG so the
                        ' next normal receive retries it.
                        Case 200
                            strStatus += "2"
                            '再ダウンロードのための再実行コマンド番号ステータス書込み
                            If LPblnIsSetCmdNo(ITB099.strFileID) = True Then
                                LPblnSetCmdNo(strdfCmdNo, c_strSTATUS_NG, "0")
                            End If
                        Case Else
                            strStatus += "9"
                    End Select
                Case 600
                    strStatus = "0001"
                ' 201 appends 1 to the status still held from HTTPSControlProc, which at this
                ' point is "000", giving "0001".
                Case 201
                    strStatus += "1"
                Case Else
                    strStatus = "0009"
            End Select
            Return False
        End If

    End Function

    '****************************************************************************
    ' Function  : LPblnreReceive
    ' Overview  : 受信コマンド再実行処理
    ' Arguments : paraReR_R - 再処理対象ステータス
    ' Retuen    : True - 受信成功, False -受信失敗
    ' Create    : 2010/10/01
    ' Update    : 
    '****************************************************************************
    Private Function LPblnreReceive(ByVal paraReR_R As String) As Boolean

        Dim strCmdNo As String          '受信コマンド番号
        Dim strMsgSeq As String         '受信コマンド連番
        Dim strdfCmdNo As String        'デファレント用受信コマンド番号
        Dim strCustomPath As String     'カスタムファイルパス

        'デファレント用コマンド番号取得
        strdfCmdNo = LPstrGetPrvCmdNo(paraReR_R)

        '受信コマンド発行
        strCmdNo = ITZ99Z.p_HTTPLIB.GetCmdNo()
        ' HttpreGetBulk asks again for the command saved under paraReR_R; for OK with no saved row
        ' that number is an empty string. A failed call is recorded as "0009".
        If ITZ99Z.p_HTTPLIB.HttpreGetBulk(strCmdNo, strItem, strdfCmdNo) = False Then
            'エラーの場合

            'ステータス取得
            strStatus = "0009"
            Return False
        End If

        'ステータス取得
        strStatus = ITZ99Z.p_HTTPLIB.OutArg.Status
        'メッセージシーケンス番号
        strMsgSeq = ITZ99Z.p_HTTPLIB.OutArg.MsgSeq

        ' Status handling and conversion mirror LPblnReceive: 201 gives suffix 1, other non-200
        ' codes suffix 9, and only 200 goes on to conversion and FinishGet.
        Select Case Val(strStatus)

            Case 200
            Case 201
                strStatus += "1"
                Return False
            Case Else
                strStatus += "9"
                Return False
        End Select

        Select Case intEncod

            Case 0

                If ITZ99Z.p_strVersion = "NSK" Then
                    'NSK向け文字列処理

                    Select Case ITB099.strFileID
                        Case c_strFILE_ID_J
                            If ITB099.CustomEncodeJ(ITZ99Z.p_ITZ09E, ITZ99Z.p_HTTPLIB.InArg.rcvFName, ITB099.strFilePath) = False Then
                                Return False
                            End If
                        Case c_strFILE_ID_S
                            If ITB099.CustomEncodeS_IN(ITZ99Z.p_ITZ09E, ITZ99Z.p_HTTPLIB.InArg.rcvFName, ITB099.strFilePath) = False Then
                                Return False
                            End If
                        Case c_strFILE_ID_K
                            If ITB099.CustomEncodeK(ITZ99Z.p_ITZ09E, ITZ99Z.p_HTTPLIB.InArg.rcvFName, ITB099.strFilePath) = False Then
                                Return False
                            End If
                    End Select


                Else

                    'カスタムファイルパス編集
                    strCustomPath = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
                    strCustomPath = ITZ99Z.Combine(strCustomPath, c_XmlEncod)

                    'カスタムファイル作成
                    ITZ99Z.p_HTTPLIB.CustomEncode(strCustomPath, ITZ99Z.p_HTTPLIB.InArg.rcvFName, "CUSTOM", ITB099.strFilePath, "DEFAULT")

                End If

            Case Else

                'Shift-JIS変換の場合

                ITZ99Z.p_HTTPLIB.Encode(ITZ99Z.p_HTTPLIB.InArg.rcvFName, intEncod, ITB099.strFilePath, 932)

        End Select

        '受信コマンド発行
        strCmdNo = ITZ99Z.p_HTTPLIB.GetCmdNo()
        ' Unlike LPblnReceive, a failed or non-200 FinishGet here only appends 2 and leaves the
        ' command-number table as it is, so an NG entry stays pending.
        If ITZ99Z.p_HTTPLIB.HttpFinishGet(strCmdNo, strItem, strMsgSeq) = True Then
            'ステータス取得
            If Val(ITZ99Z.p_HTTPLIB.OutArg.Status) <> 200 Then

                '受信失敗 再処理

                strStatus += "2"
                Return False
            Else
                '受信成功

                strStatus += "0"
                ' After a successful retry of an NG command, the command is recorded as OK and the
                ' NG row's CMD_NO is set to "-1", which LPstrGetPrvCmdNo returns for NG, so
                ' HTTPSControlProc stops forcing retries. A rerun of an OK command writes nothing.
                If paraReR_R = c_strSTATUS_NG Then
                    '再処理行成功の場合

                    LPblnSetCmdNo(strdfCmdNo, c_strSTATUS_OK, "0")
                    LPblnSetCmdNo(strdfCmdNo, paraReR_R, "-1")
                End If
                Return True
            End If
        Else
            '受信失敗 再処理

            strStatus += "2"
            Return False
        End If

    End Function
    '****************************************************************************
    ' Function  : LPblnInit
    ' Overview  : 初期処理
    ' Arguments : None
    ' Retuen    : True - 初期処理成功, False - 初期失敗
    ' Create    : 2010/10/01
    ' Update    : 
    '****************************************************************************
    Private Function LPblnInit() As Boolean

        Dim ITB09E As ITZP.ClsITZ09E            'ITZ09Eポインタ
        Dim drwResults() As DataRow             'ロウコレクション
        Dim intRowCount As Integer              '接続情報設定内容行数
        Dim intRowCntr As Integer               'ループカウンター
        Dim intSet1 As Boolean = False          '接続設定１
        Dim intSet2 As Boolean = False          '接続設定２

        Dim strFind As String               '検索文字列
        Dim strstrEncodPath As String       'SJIS変換サブルーチンパス
        Dim strKubun As String
        'ローカルファイル名(拡張子dt0)
        Dim strSendFileName As String

        Dim bytDefault() As Byte = Nothing

        ' Loads the connection definitions; a missing file or zero rows ends initialisation with
        ' False.
        ITB09E = ITZ99Z.p_ITZ09E

        'ITZ09Eオブジェクトを直接参照

        If ITB09E.GetConfFile("", "", c_XmlCon) = False Then
            'HTTPS関連ファイルがない場合

            Return False
        Else
            '件数取得
            intRowCount = ITB09E.p_dsModConf.Tables(c_XmlCon).Rows.Count
            If intRowCount = 0 Then
                Return False
            End If

        End If

        ITB09E = Nothing                    'ITZ09Eポインタ

        'ロウ数ループ処理開始
        '****************************************************************

        intSet1 = False                     '接続設定１
        intSet2 = False                     '接続設定２

        '全ロウの接続情報を設定する

        For intRowCntr = 0 To intRowCount - 1

            ' Every row is scanned, and a later matching row overwrites values set by an earlier
            ' one. Both a server row and an authentication row must match for the check after the
            ' loop to pass.
            With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlCon)

                ' CF011_DAT_KBN picks the row kind: 0 is a server row matched on chain code only,
                ' 2 an authentication row matched on vendor and chain code; rows of any other kind
                ' are ignored.
                Select Case CInt(.Rows(intRowCntr)("CF011_DAT_KBN"))

                    '------------------------------------------------------------------
                Case 0

                    'ファイル属性がサーバの場合
                    If .Rows(intRowCntr)("CF011_SYA_CD") = ITZ99Z.p_strChainCD Then

                        ITZ99Z.p_HTTPLIB.InArg.Url = .Rows(intRowCntr)("CF011_CON_IP")


                        'プロキシ使用フラグ
                        If String.Compare(.Rows(intRowCntr)("CF011_PRX_FLG"), "TRUE", True) = 0 Then
                            ' The proxy flag, like the BASIC-auth flag below, is compared to
                            ' "TRUE" ignoring case, so "true" also enables it; any other text
                            ' disables it.
                            ITZ99Z.p_HTTPLIB.InArg.useProxy = True      '使用する
                        Else
                            ITZ99Z.p_HTTPLIB.InArg.useProxy = False     '使用しない
                        End If

                        ITZ99Z.p_HTTPLIB.InArg.proxyHost = .Rows(intRowCntr)("CF011_PRX_IP")    'プロキシIPアドレス
                        'プロキシポート番号
                        If .Rows(intRowCntr)("CF011_PRX_PRT") & String.Empty = String.Empty Then

                            ' A blank proxy port field is stored as port 0.
                            ITZ99Z.p_HTTPLIB.InArg.proxyPort = 0
                        Else
                            ITZ99Z.p_HTTPLIB.InArg.proxyPort = .Rows(intRowCntr)("CF011_PRX_PRT")
                        End If

                        'ログレベル
                        ITZ99Z.p_HTTPLIB.InArg.useLog = .Rows(intRowCntr)("CF011_LOG_LVL")

                        'ログファイル
                        ITZ99Z.p_HTTPLIB.InArg.logFileName = .Rows(intRowCntr)("CF011_LOG_FILE")

                        intSet1 = True
                    End If

                    '------------------------------------------------------------------
                Case 2
                    'ファイル属性チェック
                    If (.Rows(intRowCntr)("CF011_TRI_CD") <> ITZ99Z.p_strVenderCD) Or _
                       (.Rows(intRowCntr)("CF011_SYA_CD") <> ITZ99Z.p_strChainCD) Then
                        ' Exit Select skips only this row; the loop goes on with the next one.
                        Exit Select
                    End If

                    '認証１
                    ITZ99Z.p_HTTPLIB.InArg.uid = .Rows(intRowCntr)("CF011_UID")
                    ITZ99Z.p_HTTPLIB.InArg.yid = .Rows(intRowCntr)("CF011_YID")
                    ITZ99Z.p_HTTPLIB.InArg.mid = .Rows(intRowCntr)("CF011_MID")
                    ITZ99Z.p_HTTPLIB.InArg.pswd = .Rows(intRowCntr)("CF011_PSWD")

                    'Shift-JIS変換フラグ
                    intEncod = .Rows(intRowCntr)("CF011_ENCOD")

                    '区切り文字
                    Select Case .Rows(intRowCntr)("CF011_DELIMIT")

                        ' The delimiter name maps to a control character; an unknown or blank name
                        ' leaves strKubun empty, which the encoding steps below treat as no
                        ' delimiter.
                        Case "CRLF"             '復帰改行コード
                            strKubun = vbCrLf               'キャラクタへ
                        Case "CR"               '復帰コード
                            strKubun = vbCr                 'キャラクタへ
                        Case "LF"               '改ページコード
                            strKubun = vbLf                 'キャラクタへ
                        Case "TAB"              'タブコード
                            strKubun = vbTab                'キャラクタへ
                        Case Else
                            strKubun = String.Empty
                    End Select
                    'タブの16進コード取得
                    Dim ByteVal1() As Byte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(vbTab)

                    ' intEncod 0 means custom conversion with the chain's ITCTENCD.xml. With no
                    ' delimiter, DataDelimiter becomes an empty byte array, and the tab bytes of
                    ' ByteVal1 plus a null array are passed to CustomEncode. Otherwise the
                    ' Shift_JIS bytes of the delimiter plus the current DataDelimiter are passed.
                    ' A False result is reported as an unsupported code page.
                    If intEncod = 0 Then
                        'カスタムファイル名編集
                        strstrEncodPath = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
                        strstrEncodPath = ITZ99Z.Combine(strstrEncodPath, c_XmlEncod)

                        'カスタムファイル作成
                        Dim ByteVal As Byte()
                        ReDim ByteVal(0)

                        ByteVal = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strKubun)

                        If strKubun = String.Empty Then
                            ITZ99Z.p_HTTPLIB.InArg.DataDelimiter = ByteVal
                        End If

                        If ITZ99Z.p_HTTPLIB.CustomEncode(strstrEncodPath, _
                                                      IIf(strKubun = String.Empty, ByteVal1, _
                                                          ByteVal), _
                                                          "DEFAULT", _
                                                          IIf(strKubun = String.Empty, bytDefault, _
                                                              ITZ99Z.p_HTTPLIB.InArg.DataDelimiter), _
                                                          "CUSTOM", True) = False Then

                            'エラー表示

                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "指定されたコードページはサポートされていません。", c_XmlCmdNo)
                            Return False
                        End If
                    Else
                        'Shift_JIS変換の場合

                        Try
                            ' Any other intEncod is taken as a code page number; GetEncoding
                            ' throws for one it cannot provide, and the Catch reports it before
                            ' returning False.
                            ITZ99Z.p_HTTPLIB.InArg.DataDelimiter = System.Text.Encoding.GetEncoding(intEncod).GetBytes(strKubun)

                        Catch ex As Exception
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "指定されたコードページはサポートされていません。", c_XmlCmdNo)
                            Return False
                        End Try

                    End If

                    'CAルート証明ディレクトリ
                    ITZ99Z.p_HTTPLIB.InArg.caCertFolder = .Rows(intRowCntr)("CF011_CA_PATH")

                    '認証２
                    'BASIC認証使用フラグ
                    If String.Compare(.Rows(intRowCntr)("CF011_BAS_FLG"), "TRUE", True) = 0 Then
                        ITZ99Z.p_HTTPLIB.InArg.useBasicAuth = True      '使用する
                    Else
                        ITZ99Z.p_HTTPLIB.InArg.useBasicAuth = False     '使用しない
                    End If
                    'BASIC認証ユーザーID
                    ITZ99Z.p_HTTPLIB.InArg.basicUserName = .Rows(intRowCntr)("CF011_BAS_UID")

                    'BASIC認証パスワード
                    ITZ99Z.p_HTTPLIB.InArg.basicPassword = .Rows(intRowCntr)("CF011_BAS_PWD")

                    '接続設定完了
                    intSet2 = True
            End Select

        End With

    Next
    'ロウ数ループ処理終了
    '****************************************************************

    '定義ファイル解放
    ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlCon)

    '接続設定データがない場合

    If Not intSet1 Or Not intSet2 Then
        ' A missing server row or authentication row stops here, after CFHTTPS has already been
        ' dropped.
        Return False
    End If

    '送受信ファイル取得

    If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlFile) Then
        Return False
    End If

    '検索キー編集
    strFind = "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
    strFind &= "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' AND "

    If ITB099.strProcMode = "SND" Then
        ' CF019_SR_KBN is '1' for SND and '2' otherwise, and only part number 1 is considered.
        strFind &= "CF019_SR_KBN = '1' AND "
    Else
        strFind &= "CF019_SR_KBN = '2' AND "
    End If

    strFind &= "CF019_PRT_NO = '1' AND "
    strFind &= "CF019_FILE_ID = '" & ITB099.strFileID & "'"

    '検索実行
    drwResults = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlFile).Select(strFind)

    '該当レコードなしの場合
    If drwResults.Length = 0 Then

        'ファイル解放
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlFile)
        ' Each failure exit after CFSNDRCV is loaded drops it first.
        Return False

    End If

    '格納テーブル情報取得処理
    If String.Empty & drwResults(0)("CF019_CT_FILE_NM") = String.Empty Then
        ' CF019_CT_FILE_NM becomes strItem, the remote file name passed with every HTTP command of
        ' this run; a blank name fails initialisation.
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlFile)
        Return False
    End If
    'コマンド用リモートファイル名取得
    strItem = drwResults(0)("CF019_CT_FILE_NM")

    If String.Empty & drwResults(0)("CF019_PC_FILE_NM") = String.Empty Then
        'ローカルファイルがない場合

        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlFile)
        Return False
    End If

    'DTファイル名取得
    If ITB099.strProcMode = "SND" Then
        'ローカルファイル名(拡張子dt0)
        strSendFileName = drwResults(0)("CF019_PC_FILE_NM") & ".dt0"
        '送信ファイル名置換
        ITZ99Z.p_HTTPLIB.InArg.sndFName = drwResults(0)("CF019_PC_FILE_NM") & ".dt1"
    Else
        ' For sending, PC_FILE_NM.dt0 is the local source and PC_FILE_NM.dt1 the converted file
        ' that is sent. For receiving, rcvFName is the .dt0 file that the receive methods convert
        ' from.
        ITZ99Z.p_HTTPLIB.InArg.rcvFName = drwResults(0)("CF019_PC_FILE_NM") & ".dt0"
    End If

    'コマンド用ローカルパス
    '定義ファイル解放
    ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlFile)

    'KUBUN = 'WKPATH'行選択
    strFind = "KUBUN = 'WKPATH'"

    ' The work path comes from the system configuration row whose KUBUN is 'WKPATH'; without that
    ' row, or with an empty VALUE, initialisation fails.
    drwResults = _
        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strFind)

    If drwResults.Length = 0 Then
        Return False
    End If
    'WKパス取得

    If String.Empty & drwResults(0)("VALUE") = String.Empty Then
        Return False
    End If

    'コマンド実行用パス名置換
    ITZ99Z.p_HTTPLIB.InArg.sndFName = ITZ99Z.Combine(drwResults(0)("VALUE"), ITZ99Z.p_HTTPLIB.InArg.sndFName)
    ' Both file names are prefixed with the work path, so every later conversion and transfer uses
    ' full paths.
    ITZ99Z.p_HTTPLIB.InArg.rcvFName = ITZ99Z.Combine(drwResults(0)("VALUE"), ITZ99Z.p_HTTPLIB.InArg.rcvFName)

    '送信の場合
    Dim strDTFileName As String
    Dim strDRTFileName As String

    If ITB099.strProcMode = "SND" Then
        If intEncod <> 0 Then
            ' For sending with a code page, the .dt0 file is converted from 932 into that code
            ' page and written to the .dt1 send file.
            ITZ99Z.p_HTTPLIB.Encode(ITZ99Z.Combine(drwResults(0)("VALUE"), strSendFileName), 932, ITZ99Z.p_HTTPLIB.InArg.sndFName, intEncod)
        End If

        If intEncod = 0 Then
            ' With custom conversion, chain mode 10 under "NSK" sends TSKFMT through the chain's
            ' ITCTENCD.xml and other file IDs through ITB099.CustomEncodeS, whose False stops
            ' initialisation. Other chain modes use CustomEncodeS, and other versions use the
            ' ITCTENCD.xml conversion.
            If ITZ99Z.p_strVersion = "NSK" Then
                'Add 2011/01/14 見直し対応 ---(S)
                Select Case ITZ99Z.p_intChainMod
                    Case 10
                        'Add 2011/01/14 見直し対応 ---(E)
                        'Add 2011/01/17 見直し対応 ---(S)
                        Select Case ITB099.strFileID
                            Case "TSKFMT"
                                '[Ver2.3 2011/01/31 追加対応]
                                ITZ99Z.p_HTTPLIB.CustomEncode(strstrEncodPath, ITZ99Z.Combine(drwResults(0)("VALUE"), strSendFileName), "DEFAULT", ITZ99Z.p_HTTPLIB.InArg.sndFName, "CUSTOM")
                            Case Else
                                If ITB099.CustomEncodeS(ITZ99Z.p_ITZ09E, ITZ99Z.Combine(drwResults(0)("VALUE"), strSendFileName), ITZ99Z.p_HTTPLIB.InArg.sndFName) = False Then
                                    Return False
                                End If    '新商品送信時の処理　検印書込み
                        End Select
                        'Add 2011/01/17 見直し対応 ---(E)
                        'Add 2011/01/14 見直し対応 ---(S)
                    Case Else
                        If ITB099.CustomEncodeS(ITZ99Z.p_ITZ09E, ITZ99Z.Combine(drwResults(0)("VALUE"), strSendFileName), ITZ99Z.p_HTTPLIB.InArg.sndFName) = False Then
                            Return False
                        End If    '新商品送信時の処理　検印書込み
                        'Add 2011/01/14 見直し対応 ---(E)
                End Select

            Else
                '[Ver2.3 2011/01/31 追加対応]
                '指定ディレクトリのカスタムファイルを読み込む
                ITZ99Z.p_HTTPLIB.CustomEncode(strstrEncodPath, ITZ99Z.Combine(drwResults(0)("VALUE"), strSendFileName), "DEFAULT", ITZ99Z.p_HTTPLIB.InArg.sndFName, "CUSTOM")
            End If
        End If
    End If

    '受信ファイルの実ファイル名取得

    strDTFileName = "dt" & CStr((Val(Right(ITZ99Z.p_HTTPLIB.InArg.rcvFName, 1)) + 1))

    ' The receive target keeps the name and raises the last digit of the extension: work\ABC.dt0
    ' ends in "0", Val gives 0, plus 1 makes "dt1", so the path becomes work\ABC.dt1.
    strDRTFileName = IO.Path.ChangeExtension(ITZ99Z.p_HTTPLIB.InArg.rcvFName, strDTFileName)

    '送受信別ファイル格納
    If ITB099.strProcMode = "SND" Then
        '送信の場合
        ITB099.strFilePath = ITZ99Z.p_HTTPLIB.InArg.sndFName
    Else
        '受信の場合
        ITB099.strFilePath = strDRTFileName
    End If
    ' ITB099.strFilePath is the .dt1 send file for SND and the .dt1 conversion target otherwise;
    ' the exchange methods read it from there.
    Return True

End Function

    '****************************************************************************
    ' Function  : LPstrGetPrvCmdNo
    ' Overview  : 受信コマンド番号ファイル読込み
    ' Arguments : paraReR_R - 検索対象ステータス
    ' Retuen    : コマンド番号文字列
    ' Create    : 2010/10/01
    ' Update    : 
    '****************************************************************************
Private Function LPstrGetPrvCmdNo(ByVal paraReR_R As String) As String

        Dim ITB09E As ITZP.ClsITZ09E            'ITZ09Eポインタ
        Dim strSELECT As String                 'ＳＥＬＥＣＴ条件
        Dim drwResults() As DataRow             'ロウコレクション

        ITB09E = ITZ99Z.p_ITZ09E

        ' The lookup key is chain code, vendor code, status and file ID, the same key
        ' LPblnSetCmdNo writes under.
        If ITB09E.GetConfFile("", "", c_XmlCmdNo) = True Then
            'コマンド番号テーブルがある場合

            'SELECTロウを収集
            strSELECT = "     CB041_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSELECT &= "AND CB041_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            strSELECT &= "AND CB041_STATUS = '" & paraReR_R & "'"
            strSELECT &= "AND CB041_FILE_ID = '" & ITB099.strFileID & "'"
            drwResults = ITB09E.p_dsModConf.Tables(c_XmlCmdNo).Select(strSELECT)
        Else
            'コマンド番号テーブルがない場合

            If paraReR_R = c_strSTATUS_OK Then
                ' Without the table, an OK lookup returns an empty string and an NG lookup returns
                ' "-1", which HTTPSControlProc reads as no retry pending.
                Return String.Empty
            Else
                Return "-1"
            End If
        End If

        ITB09E = Nothing

        ' No matching row is handled the same way. When rows match, the first one's CB041_CMD_NO
        ' is returned, and a stored "-1" comes back unchanged and also counts as no retry pending.
        If drwResults.Length = 0 Then
            'コマンド番号なしの場合

            If paraReR_R = c_strSTATUS_OK Then
                Return String.Empty
            Else
                Return "-1"
            End If
        End If

        'コマンド番号取得

        Return drwResults(0)("CB041_CMD_NO")

    End Function
    '****************************************************************************
    ' Function  : LPblnSetCmdNo
    ' Overview  : 受信コマンド番号ファイル書込み
    ' Arguments : strCmdNo - コマンド番号
    ' Retuen    : True - 書込み成功, Fasle - 書込み失敗
    ' Create    : 2010/10/01
    ' Update    : 
    '****************************************************************************
Private Function LPblnSetCmdNo(ByVal strCmdNo As String, _
                                   ByVal paraReR_R As String, _
                                   Optional ByVal strUPDNO As String = "0") As Boolean

        Dim ITB09E As ITZP.ClsITZ09E            'ITZ09Eポインタ
        Dim strSELECT As String                 'ＳＥＬＥＣＴコマンド
        Dim drwResults() As DataRow             'ロウコレクション
        Dim drwResult As DataRow                '更新用ロウ

        ITB09E = ITZ99Z.p_ITZ09E

        ' When the command-number file cannot be loaded, an empty table with the five CB041
        ' columns is added, so the row can still be written and saved.
        If ITB09E.GetConfFile("", "", c_XmlCmdNo) = False Then
            'コマンド番号テーブル無の場合

            'テーブルオブジェクト追加
            ITB09E.p_dsModConf.Tables.Add(c_XmlCmdNo)
            'カラム追加
            ITB09E.p_dsModConf.Tables(c_XmlCmdNo).Columns.Add("CB041_SYA_CD")
            ITB09E.p_dsModConf.Tables(c_XmlCmdNo).Columns.Add("CB041_TRI_CD")
            ITB09E.p_dsModConf.Tables(c_XmlCmdNo).Columns.Add("CB041_CMD_NO")
            ITB09E.p_dsModConf.Tables(c_XmlCmdNo).Columns.Add("CB041_STATUS")
            ITB09E.p_dsModConf.Tables(c_XmlCmdNo).Columns.Add("CB041_FILE_ID")
        End If

        'SELECTロウを収集
        strSELECT = "      CB041_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strSELECT &= " AND CB041_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSELECT &= " AND CB041_STATUS = '" & paraReR_R & "'"
        strSELECT &= " AND CB041_FILE_ID = '" & ITB099.strFileID & "'"
        ' An existing row with the same chain, vendor, status and file ID is updated in place,
        ' otherwise a new row is appended, so repeated writes for one key reuse its first row.
        drwResults = ITB09E.p_dsModConf.Tables(c_XmlCmdNo).Select(strSELECT)
        If drwResults.Length = 0 Then
            drwResult = ITB09E.p_dsModConf.Tables(c_XmlCmdNo).NewRow
        Else
            drwResult = drwResults(0)
        End If

        '連携親コード設定
        drwResult.Item("CB041_SYA_CD") = ITZ99Z.p_strChainCD
        '取引先コード設定
        drwResult.Item("CB041_TRI_CD") = ITZ99Z.p_strVenderCD
        '連番
        If strUPDNO = "-1" Then
            ' strUPDNO "-1" stores "-1" instead of the command number; that is the marker
            ' LPstrGetPrvCmdNo passes back for a cleared NG entry.
            drwResult.Item("CB041_CMD_NO") = strUPDNO
        Else
            drwResult.Item("CB041_CMD_NO") = strCmdNo
        End If

        drwResult.Item("CB041_STATUS") = paraReR_R
        drwResult.Item("CB041_FILE_ID") = ITB099.strFileID

        If drwResults.Length = 0 Then
            ITB09E.p_dsModConf.Tables(c_XmlCmdNo).Rows.Add(drwResult)
        End If

        ' AcceptChanges commits the row edits in memory, and PutConfFile then writes the table
        ' back to the definition file.
        Call ITB09E.p_dsModConf.Tables(c_XmlCmdNo).AcceptChanges()
        Call ITB09E.PutConfFile("", "", c_XmlCmdNo)
        ITB09E = Nothing

    End Function

    ''' <summary>
    ''' True only for the three delivery file IDs; LPblnReceive records command numbers only when
    ''' this returns True.
    ''' </summary>
    Private Function LPblnIsSetCmdNo(ByVal strFileID As String) As Boolean
        Select Case strFileID
            Case c_strFILE_ID_J
                Return True
            Case c_strFILE_ID_S
                Return True
            Case c_strFILE_ID_K
                Return True
            Case Else
                Return False
        End Select

    End Function

End Class
