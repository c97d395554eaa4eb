' Wraps HTTP POST exchanges with a server that uses custom X-HTTP-* headers, and adds byte-level
' character-code conversion and a command-number counter. A caller fills InArg, then calls one of
' the Http* methods. Each one builds a fresh request through LPblnInitialize, adds the same twelve
' headers with its own message ID, and passes a body to LPblnCommunication. It then copies the
' Status, MsgSeq and Extn response headers into OutArg and closes the response. The two bulk-get
' methods also parse the response body into records and write their data to rcvFName, and HttpSend
' takes its body from sndFName. GetCmdNo hands out ten-digit numbers from a registry counter, and
' the CustomEncode overloads remap bytes through an XML lookup table.
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports HTTPLIB.ClsHTTP.Status

Public Class ClsHTTP
    Implements IDisposable

    ''' <summary>
    ''' Settings read afresh by every call, so fill them before the first Http* call; a change takes
    ''' effect on the next call.
    ''' </summary>
    Public InArg As srtIn
    ''' <summary>
    ''' Results of the last Http* call: each call clears them on entry and sets Status, MsgSeq and
    ''' Extn from the response headers on success.
    ''' </summary>
    Public OutArg As srtOut

#Region "内部構造定義"
    Public Structure srtIn
        ''' <summary>
        ''' LPblnInitialize offers every file in this folder as a client certificate; files that
        ''' fail to load are skipped.
        ''' </summary>
        Public caCertFolder As String       'CA証明書フォルダ
        Public useProxy As Boolean          'Proxyの使用有無
        Public proxyHost As String          'Proxyホスト名
        Public proxyPort As Int32           'Proxyポート番号
        ''' <summary>
        ''' Log level as WriteLog interprets it; 9 also shows every logged line in a message box.
        ''' </summary>
        Public useLog As Int32             'ログ出力有無
        Public logFileName As String        'ログファイル名
        Public Url As String                'URL
        Public useBasicAuth As Boolean      'Basic認証の使用有無
        Public basicUserName As String      'Basic認証ユーザ名
        Public basicPassword As String      'Basic認証パスワード
        Public uid As String                'X-HTTP-UID
        Public yid As String                'X-HTTP-YID
        Public mid As String                'X-HTTP-MID
        Public pswd As String               'X-HTTP-Pswd
        Public sndFName As String           '送信データファイル名
        ''' <summary>
        ''' Replaced on each bulk-get call by the data fields of the response records.
        ''' </summary>
        Public rcvFName As String           '受信データファイル名
        Public DataDelimiter As Byte()      '取得済みデータの区分デフォルトはNothing
        Public conTimeOut As Int32          '接続タイムアウト値（ミリ秒）ゼロはタイムアウトしない
    End Structure

    Public Structure srtOut
        ''' <summary>
        ''' The numeric WebExceptionStatus of a network failure, or 999 for a local I/O failure; it
        ''' stays 0 after a call in which neither happened.
        ''' </summary>
        Public ExceptionStatus As Int32     '例外発生時のステータス
        Public ExceptionMsg As String       '例外発生時のメッセージ
        Public Status As String             'X-HTTP-Status
        Public MsgSeq As String             'X-HTTP-MsgSeq
        Public Extn As String               'X-HTTP-Extn
        ''' <summary>
        ''' Only HttpGetStatus fills this; every other call resets it to "000".
        ''' </summary>
        Public GotStatus As String          '取得状況（ステータスコマンド時のステータスデータ）
    End Structure
#End Region

#Region "HTTPヘッダー"
    ''' <summary>
    ''' Each Http* method adds all twelve of these names. X-HTTP-Status, X-HTTP-MsgSeq and
    ''' X-HTTP-Extn are also read back from the response.
    ''' </summary>
    Private Const x_uid As String = "X-HTTP-UID"
    Private Const x_status As String = "X-HTTP-Status"
    Private Const x_key As String = "X-HTTP-Key"
    Private Const x_msgid As String = "X-HTTP-MsgID"
    Private Const x_msgseq As String = "X-HTTP-MsgSeq"
    Private Const x_yid As String = "X-HTTP-YID"
    Private Const x_mid As String = "X-HTTP-MID"
    Private Const x_pswd As String = "X-HTTP-Pswd"
    Private Const x_item As String = "X-HTTP-Item"
    Private Const x_ver As String = "X-HTTP-Ver"
    Private Const x_cmdNo As String = "X-HTTP-CmdNo"
    Private Const x_extn As String = "X-HTTP-Extn"
#End Region

#Region "メッセージID定数定義"
    ''' <summary>
    ''' Each Http* method sends exactly one of these as X-HTTP-MsgID, in this order: HttpGetBulk,
    ''' HttpreGetBulk, HttpFinishGet, HttpStartSend, HttpSend and HttpGetStatus.
    ''' </summary>
    Private Const c_msgGet As String = "0106"          'データ取得
    Private Const c_msgReGet As String = "0107"         '再取得
    Private Const c_msgResult As String = "0110"        '取得終了通知
    Private Const c_msgStart As String = "0311"         '送信開始
    Private Const c_msgSend As String = "0301"          'データ送信
    Private Const c_msgCommand As String = "0501"       'コマンドステータス取得
#End Region
#Region "レジストリ定数定義"
    ''' <summary>
    ''' Used only by GetCmdNo, under HKEY_CURRENT_USER, so each Windows user has a separate counter.
    ''' </summary>
    Private Const c_strRegPath As String = "SOFTWARE\EVRIFEN\HTTPLIB"
    Private Const c_strRegName As String = "CmdNo"      'コマンド番号の値名称
#End Region
#Region "応答ステータス定義"
    ''' <summary>
    ''' Codes as integers; OutArg.Status holds header text, so a check needs a conversion such as
    ''' CInt(OutArg.Status) = Status.Normal.
    ''' </summary>
    Public Enum Status As Integer
        Normal = 200
        Zero = 201
        SeqErr = 400
        CmdErr = 600
        MsgErr = 602
        PrvCmdErr = 603
        DBErr = 900
        APLErr = 990
        PWDErr = 993
        TRNErr = 996
        AnyErr = 999
    End Enum
#End Region

#Region "内部変数定義"
    ''' <summary>
    ''' One request and one response per call: LPblnInitialize replaces objWebReq and
    ''' LPblnCommunication replaces objWebRes. Calls on one instance therefore must not overlap.
    ''' </summary>
    Private objWebReq As HttpWebRequest
    Private objWebRes As HttpWebResponse
    Private objpxy As WebProxy
    Private objx509col As New X509CertificateCollection
    Private objCookie As New CookieContainer
#End Region

#Region "文字コード変換"
    ''' <summary>
    ''' Converts a whole text file between two code pages. The input is read entirely using code
    ''' page inEncod, and outFile is written with outEncod, replacing any existing file. The Finally
    ''' closes the reader even when creating or writing the output throws.
    ''' </summary>
    Public Sub Encode(ByVal inFile As String, ByVal inEncod As Int32, ByVal outFile As String, ByVal outEncod As Int32)
        Dim sr As StreamReader
        Dim sw As StreamWriter
        Dim strbuf = String.Empty
        sr = New StreamReader(inFile, System.Text.Encoding.GetEncoding(inEncod))
        Try
            sw = New StreamWriter(outFile, False, System.Text.Encoding.GetEncoding(outEncod))
            strbuf = sr.ReadToEnd
            sw.Write(strbuf)
            sw.Close()
        Finally
            sr.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Maps each byte of strInputFile through a lookup table and writes exactly one byte per input
    ''' byte to strOutputFile. The table is the first table of the XML file strCharSetFile;
    ''' strInputCode and strOutputCode name its columns, whose cells hold byte values as hex text.
    ''' Returns False, after logging, when loading, opening or converting fails.
    ''' </summary>
    Public Function CustomEncode(ByVal strCharSetFile As String, ByVal strInputFile As String, _
         ByVal strInputCode As String, ByVal strOutputFile As String, ByVal strOutputCode As String) As Boolean
        '概要：カスタム仕様の任意の２種類の文字コードを相互変換する関数

        Dim objInStream As FileStream
        Dim objOutStream As FileStream
        Dim objBinReader As BinaryReader
        Dim objBinWriter As BinaryWriter
        Dim lngIndex As Long
        Dim bytWorkImput As Byte
        Dim dsDataSet As DataSet
        Dim dtDataTable As DataTable
        Dim drDataRow() As DataRow
        Dim strWorkFilter As String


        '文字コードの対応関係を取得する
        Try
            ' Only Tables(0) is used; an XML file that yields no table makes Tables(0) throw,
            ' which lands in this Catch.
            dsDataSet = New DataSet   'インスタンス化
            dsDataSet.ReadXml(strCharSetFile)  'DataSetにXMLを読込み
            dtDataTable = dsDataSet.Tables(0)
        Catch ex As System.Exception
            WriteLog(True, False, "CustomEncode", "カスタムキャラクタセットのファイルの読込みに失敗" & vbCrLf & "ファイル名：" & strCharSetFile, ex.Message)
            Return False
        End Try


        'ファイルのオープン
        Try
            objInStream = New FileStream(strInputFile, FileMode.Open, FileAccess.Read)
            ' FileMode.Create empties an existing output file, so a later conversion failure
            ' leaves only the bytes converted so far.
            objOutStream = New FileStream(strOutputFile, FileMode.Create, FileAccess.Write)
            objBinReader = New BinaryReader(objInStream)
            objBinWriter = New BinaryWriter(objOutStream)
        Catch ex As System.Exception
            WriteLog(True, False, "CustomEncode", "入出力ファイルのオープンに失敗" & vbCrLf & _
                                              "入力ファイル名：" & strInputFile & _
                                              "出力ファイル名：" & strOutputFile, ex.Message)
            Return False
        End Try

        '文字コードの変換
        Try
            '１byteずつ読込みながら文字コードの変換を行う。
            For lngIndex = 1 To objInStream.Length
                ' Runs one DataTable.Select per input byte. The filter writes the byte as two hex
                ' digits: byte 10 gives Hex "A", padded to "0A", so the filter is "<strInputCode>
                ' = '0A'".
                bytWorkImput = objBinReader.ReadByte
                'フィルター文字列の生成
                strWorkFilter = strInputCode & _
                                " = '" & Hex(bytWorkImput).PadLeft(2, "0") & "'"
                'レコードの検索
                drDataRow = dtDataTable.Select(strWorkFilter)

                ' A byte with no matching row passes through unchanged; with several matches only
                ' the first row counts. Example: with strInputCode "A", strOutputCode "B" and a
                ' row A='82', B='C1', input byte &H82 becomes Val("&HC1") = 193. A cell above FF
                ' overflows the Byte and ends in the Catch.
                If drDataRow.Length > 0 Then
                    bytWorkImput = Val("&H" & drDataRow(0).Item(strOutputCode))
                End If
                objBinWriter.Write(bytWorkImput)

            Next

        Catch ex As System.Exception
            ' The reader and writer are closed here so the output file is released with the bytes
            ' already written.
            WriteLog(True, False, "CustomEncode", "文字コード変換処理に失敗", ex.Message)
            objBinReader.Close()
            objBinWriter.Close()
            Return False
        End Try

        '後処理
        objBinReader.Close()
        objBinWriter.Close()
        objInStream.Close()
        objOutStream.Close()
        ' Nothing is cached between calls, so every call reloads the XML file.
        dtDataTable.Clear()
        dtDataTable.Dispose()
        dsDataSet.Clear()
        dsDataSet.Dispose()

        Return True

    End Function
    ''' <summary>
    ''' Applies the same byte-for-byte mapping as the file overload, but from bytInput into
    ''' bytOutput. Returns False, after logging, if the table cannot be loaded or a mapped value
    ''' fails to convert.
    ''' </summary>
    Public Function CustomEncode(ByVal strCharSetFile As String, ByVal bytInput() As Byte, _
        ByVal strInputCode As String, ByRef bytOutput() As Byte, ByVal strOutputCode As String) As Boolean
        '概要：カスタム仕様の任意の２種類の文字コードを相互変換する関数
        Dim bytWorkImput As Byte    '作業用
        ' This reset comes before anything can fail. A table-load failure or an empty bytInput
        ' therefore leaves a one-element array holding 0, and a conversion failure leaves the
        ' bytes converted so far.
        ReDim bytOutput(0)
        Dim lngIndex As Long
        Dim dsDataSet As DataSet
        Dim dtDataTable As DataTable
        Dim drDataRow() As DataRow
        Dim strWorkFilter As String


        '文字コードの対応関係を取得する
        Try
            dsDataSet = New DataSet   'インスタンス化
            dsDataSet.ReadXml(strCharSetFile)  'DataSetにXMLを読込み
            dtDataTable = dsDataSet.Tables(0)
        Catch ex As System.Exception
            WriteLog(True, False, "CustomEncode", "カスタムキャラクタセットのファイルの読込みに失敗" & vbCrLf & "ファイル名：" & strCharSetFile, ex.Message)
            Return False
        End Try

        '文字コードの変換
        Try
            '１byteずつ読込みながら文字コードの変換を行う。
            For lngIndex = 0 To bytInput.Length - 1
                'フィルター文字列の生成
                strWorkFilter = strInputCode & _
                                " = '" & Hex(bytInput(lngIndex)).PadLeft(2, "0") & "'"
                'レコードの検索
                drDataRow = dtDataTable.Select(strWorkFilter)

                ' The original byte is the default, so unmapped bytes are copied as they are.
                bytWorkImput = bytInput(lngIndex)
                If drDataRow.Length > 0 Then
                    bytWorkImput = Val("&H" & drDataRow(0).Item(strOutputCode))
                End If
                ' Grows by one element per input byte, so a non-empty bytInput ends with an output
                ' of the same length.
                ReDim Preserve bytOutput(lngIndex)
                bytOutput(lngIndex) = bytWorkImput
            Next

        Catch ex As System.Exception
            WriteLog(True, False, "CustomEncode", "文字コード変換処理に失敗", ex.Message)
            Return False
        End Try

        '後処理
        dtDataTable.Clear()
        dtDataTable.Dispose()
        dsDataSet.Clear()
        dsDataSet.Dispose()

        Return True

    End Function
    ''' <summary>
    ''' Converts exactly as the overload above and is selected by the extra Boolean parameter. It
    ''' writes nothing to the log, so a failure shows only as a False return.
    ''' </summary>
    Public Function CustomEncode(ByVal strCharSetFile As String, ByVal bytInput() As Byte, _
         ByVal strInputCode As String, ByRef bytOutput() As Byte, ByVal strOutputCode As String, ByVal blnNoLog As Boolean) As Boolean
        '概要：カスタム仕様の任意の２種類の文字コードを相互変換する関数
        '　　　ログを出力しないバージョン
        Dim bytWorkImput As Byte    '作業用
        ReDim bytOutput(0)
        Dim lngIndex As Long
        Dim dsDataSet As DataSet
        Dim dtDataTable As DataTable
        Dim drDataRow() As DataRow
        Dim strWorkFilter As String


        '文字コードの対応関係を取得する
        Try
            dsDataSet = New DataSet   'インスタンス化
            dsDataSet.ReadXml(strCharSetFile)  'DataSetにXMLを読込み
            dtDataTable = dsDataSet.Tables(0)
        Catch ex As System.Exception
            Return False
        End Try

        '文字コードの変換
        Try
            '１byteずつ読込みながら文字コードの変換を行う。
            For lngIndex = 0 To bytInput.Length - 1
                'フィルター文字列の生成
                strWorkFilter = strInputCode & _
                                " = '" & Hex(bytInput(lngIndex)).PadLeft(2, "0") & "'"
                'レコードの検索
                drDataRow = dtDataTable.Select(strWorkFilter)

                bytWorkImput = bytInput(lngIndex)
                If drDataRow.Length > 0 Then
                    bytWorkImput = Val("&H" & drDataRow(0).Item(strOutputCode))
                End If
                ReDim Preserve bytOutput(lngIndex)
                bytOutput(lngIndex) = bytWorkImput
            Next

        Catch ex As System.Exception
            Return False
        End Try

        '後処理
        dtDataTable.Clear()
        dtDataTable.Dispose()
        dsDataSet.Clear()
        dsDataSet.Dispose()

        Return True

    End Function
#End Region
#Region "HTTP動作"
    ''' <summary>
    ''' Appends one line to the log file when InArg.useLog allows it, and always returns True. As
    ''' tested below, 0 writes nothing and 1 writes only non-debug error entries. 9 writes
    ''' everything, debug entries included, and any other value writes error and normal entries but
    ''' no debug ones.
    ''' </summary>
    Private Function WriteLog(ByVal IsErr As Boolean, ByVal IsDebug As Boolean, ByVal ParamArray strMsg() As String) As Boolean
        Dim ConOut As System.IO.StreamWriter

        Dim strwork As String

        ' ログ出力をしない場合
        If InArg.useLog = 0 Then
            Return True
        End If
        ' エラーログ以外のログで、ログ出力機能がエラー以外に設定されている場合
        If IsErr = False And InArg.useLog = 1 Then
            Return True
        End If
        ' デバッグログで、ログ出力機能がデバッグログ以外に設定されている場合
        If IsDebug = True And InArg.useLog <> 9 Then
            Return True
        End If

        strwork = InArg.logFileName
        Try
            ' Opens in append mode with Shift_JIS. If logFileName cannot be opened, for example it
            ' is Nothing or its folder is missing, HTTPLIB.log in the calling assembly's directory
            ' is used instead. A failure there propagates to the caller of WriteLog.
            ConOut = New System.IO.StreamWriter(strwork, True, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch
            strwork = System.Reflection.Assembly.GetCallingAssembly().Location
            strwork = System.IO.Directory.GetParent(strwork).FullName
            strwork = Path.Combine(strwork, "HTTPLIB.log")
            ConOut = New System.IO.StreamWriter(strwork, True, System.Text.Encoding.GetEncoding("Shift_JIS"))
        End Try

        ' The line is the current time followed by each part, each prefixed with ":". For example,
        ' parts "HttpGetBulk", "0000000001" and "処理開始" give "<time>:HttpGetBulk:0000000001:処理開始".
        strwork = Now.ToString
        Dim i As Integer
        For i = 0 To strMsg.GetUpperBound(0)
            strwork = strwork + ":" + strMsg(i)
        Next
        ConOut.WriteLine(strwork)
        ConOut.Close()
        ' MsgBox is modal, so at level 9 each logged line halts the call until the box is
        ' dismissed.
        If InArg.useLog = 9 Then
            MsgBox(strwork)
        End If
        Return True

    End Function

    ''' <summary>
    ''' Creates the HttpWebRequest for the next exchange; every Http* method calls this first,
    ''' because a request object is sent only once. It applies the timeout, proxy, certificates and
    ''' Basic credentials from InArg, sets POST and always returns True. An invalid InArg.Url makes
    ''' WebRequest.Create throw out of the calling method.
    ''' </summary>
    Private Function LPblnInitialize() As Boolean
        'Webリクエストオブジェクトの作成
        objWebReq = CType(WebRequest.Create(InArg.Url), HttpWebRequest)

        Dim bytBuffer As Byte()
        Dim strFileName As String
        Dim strwork As String

        ' The same container is attached to every request of this instance, so cookies set by one
        ' response go out with later calls.
        objWebReq.CookieContainer = objCookie

        'オートリダイレクトの指定
        objWebReq.AllowAutoRedirect = True

        '接続タイムアウトの処理
        If InArg.conTimeOut = 0 Then
            ' A conTimeOut of 0 becomes Timeout.Infinite; any other value is used as milliseconds.
            objWebReq.Timeout = System.Threading.Timeout.Infinite
        Else
            objWebReq.Timeout = InArg.conTimeOut
        End If

        'Proxyの指定
        If InArg.useProxy = True Then
            'ユーザ指定
            objpxy = New WebProxy(InArg.proxyHost, InArg.proxyPort)
            ' With useProxy False, the empty proxy sends the request directly, bypassing any
            ' system proxy setting.
            objWebReq.Proxy = objpxy
        Else
            'Proxyを使用しない
            objWebReq.Proxy = GlobalProxySelection.GetEmptyWebProxy
        End If
        'CA証明書の取得
        Try
            ' Each file is loaded as an X.509 certificate. A file that fails to load is skipped,
            ' and a folder that cannot be listed skips the whole step. objx509col is a field, so
            ' each call adds the folder's certificates to the same collection again.
            For Each strwork In Directory.GetFiles(InArg.caCertFolder)
                Try
                    objx509col.Add(X509Certificate.CreateFromCertFile(strwork))
                Catch
                End Try
            Next
        Catch

        End Try
        objWebReq.ClientCertificates.AddRange(objx509col)


        'ユーザ認証（BASIC認証）の指定
        If InArg.useBasicAuth = True Then
            objWebReq.Credentials = New NetworkCredential(InArg.basicUserName, InArg.basicPassword)
        End If
        'Http-POSTへの指定
        objWebReq.PreAuthenticate = True
        objWebReq.Method = "POST"
        Return True

    End Function

    ''' <summary>
    ''' Sends bytSend as the body of objWebReq and returns the whole response body in bytReceive. On
    ''' success objWebRes is left open so the caller can read its headers and must close it. For the
    ''' exceptions caught here it returns False with OutArg.ExceptionStatus and ExceptionMsg set,
    ''' after closing any response it obtained.
    ''' </summary>
    Private Function LPblnCommunication(ByVal bytSend() As Byte, ByRef bytReceive() As Byte) As Boolean
        WriteLog(False, False, "LPblnCommunication", "処理開始")

        'リクエストストリーム取得
        Dim reqStream As System.IO.Stream
        Try
            ' Headers and ContentLength must already be set, because getting the request stream
            ' starts sending the request.
            reqStream = objWebReq.GetRequestStream()
        Catch e As System.Net.WebException
            ' Here ExceptionStatus takes the numeric WebExceptionStatus, for example for a
            ' timeout; plain I/O failures below use 999.
            OutArg.ExceptionStatus = e.Status
            OutArg.ExceptionMsg = e.Message
            WriteLog(True, False, "LPblnCommunication", "リクエストストリームの取得に失敗", e.Status, e.Message)
            Return (False)
        End Try
        WriteLog(False, True, "LPblnCommunication", "GetRequestStream完了")

        'リクエストデータを書き込む
        Try
            reqStream.Write(bytSend, 0, bytSend.Length)
            reqStream.Close()
        Catch e As System.IO.IOException
            OutArg.ExceptionStatus = 999
            OutArg.ExceptionMsg = e.Message
            WriteLog(True, False, "LPblnCommunication", "リクエストの送信に失敗", e.Message)
            Return (False)
        End Try
        WriteLog(False, True, "LPblnCommunication", "Write完了")

        Try
            ' GetResponse throws WebException for HTTP error statuses as well as network failures.
            ' A 4xx or 5xx answer therefore returns False without its X-HTTP headers being read,
            ' and the error response is closed to free the connection.
            objWebRes = CType(objWebReq.GetResponse(), HttpWebResponse)
        Catch e As System.Net.WebException
            If e.Response IsNot Nothing Then e.Response.Close()
            OutArg.ExceptionStatus = e.Status
            OutArg.ExceptionMsg = e.Message
            WriteLog(True, False, "LPblnCommunication", "レスポンスの取得に失敗", e.Message)
            Return (False)
        End Try
        WriteLog(False, True, "LPblnCommunication", "GetResponse完了")

        'レスポンスストリームの取得
        Try
            ' reqStream is reused to hold the response stream.
            reqStream = objWebRes.GetResponseStream()
        Catch e As System.Net.WebException
            OutArg.ExceptionStatus = e.Status
            OutArg.ExceptionMsg = e.Message
            WriteLog(True, False, "LPblnCommunication", "レスポンスストリームの取得に失敗", e.Message)
            objWebRes.Close()
            Return (False)
        End Try
        WriteLog(False, True, "LPblnCommunication", "GetResponseStream完了")

        'レスポンスデータの読み込み
        Dim rdr As BinaryReader
        Try
            rdr = New BinaryReader(reqStream)
            ' ReadBytes is sized by Content-Length. A response without that header is read
            ' until the stream ends. A stream that ends early yields fewer bytes.
            If objWebRes.ContentLength < 0 Then
                bytReceive = LPbytReadAll(rdr)
            Else
                bytReceive = rdr.ReadBytes(CInt(objWebRes.ContentLength))
            End If
            reqStream.Close()
        Catch e As System.IO.IOException
            OutArg.ExceptionStatus = 999
            OutArg.ExceptionMsg = e.Message
            WriteLog(True, False, "LPblnCommunication", "レスポンスデータの取得に失敗", e.Message)
            objWebRes.Close()
            Return (False)
        End Try
        WriteLog(False, True, "LPblnCommunication", "ReadBytes完了")

        ' Closing the reader also closes the response stream; objWebRes itself stays open for the
        ' caller.
        rdr.Close()
        reqStream.Close()
        WriteLog(False, False, "LPblnCommunication", "処理終了")
        Return (True)

    End Function

    ''' <summary>
    ''' Reads until the stream ends, in 4096-byte blocks collected in a MemoryStream;
    ''' BinaryReader.ReadBytes returns an empty array only at end of stream, which ends the loop.
    ''' Example: 10000 bytes arrive as 4096, 4096 and 1808 bytes, then an empty read.
    ''' </summary>
    Private Function LPbytReadAll(ByVal rdr As BinaryReader) As Byte()
        Dim ms As New MemoryStream
        Dim bytBuf As Byte() = rdr.ReadBytes(4096)
        Do While bytBuf.Length > 0
            ms.Write(bytBuf, 0, bytBuf.Length)
            bytBuf = rdr.ReadBytes(4096)
        Loop
        Return ms.ToArray()
    End Function

    ''' <summary>
    ''' Sends the data-get request and writes the response data to InArg.rcvFName. The body is a
    ''' sequence of comma-separated records: the seventh field gives, as number text, the byte
    ''' length of the eighth. The eighth field's bytes are copied unaltered, commas included, and
    ''' the one byte after them is consumed to end the record. Returns False on a communication or
    ''' file-write failure.
    ''' </summary>
    Public Function HttpGetBulk(ByVal cmdNo As String, ByVal item As String) As Boolean

        Dim strMsgSeq As String = ""
        Dim bytSend As Byte()
        Dim bytReceive As Byte()
        Dim strSend As String
        Dim lngIndex As Long

        WriteLog(False, False, "HttpGetBulk", cmdNo, "処理開始")
        Dim fs As System.IO.FileStream
        Dim hkano As Integer
        Dim filter As Boolean
        Dim datano As Integer
        Dim datalen As Long
        Dim firstdata As Boolean
        Dim datapos As Long
        Dim writeout As Boolean
        Dim bytwork As Byte()
        Dim delsep As Byte
        Dim wr As System.IO.BinaryWriter
        Dim bytwork2 As Byte
        Const toublesep As Byte = 44    ','
        ' delsep is the single Shift_JIS byte of a comma, 44.
        delsep = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(",")(0)

        ' Its result is not checked because it always returns True. It must run before any header
        ' is added, since it replaces objWebReq.
        LPblnInitialize()

        'API領域のクリア
        OutArg.ExceptionStatus = 0
        ' OutArg is cleared before any request, so after a failed call Status and GotStatus read
        ' "000" and MsgSeq and Extn are empty.
        OutArg.ExceptionMsg = String.Empty
        OutArg.Status = "000"
        OutArg.MsgSeq = String.Empty
        OutArg.Extn = String.Empty
        OutArg.GotStatus = "000"

        '送信データの作成
        strSend = "dummy"
        ' The body is the fixed five-byte text "dummy"; the request's parameters all travel in the
        ' headers below.
        bytSend = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strSend)


        '---ヘッダー要素の設定
        objWebReq.Headers.Add(x_uid, InArg.uid)
        objWebReq.Headers.Add(x_status, "000")
        ' Padding the empty strMsgSeq gives only pad characters: Key and Extn are 40 zeros and
        ' MsgSeq is 10.
        objWebReq.Headers.Add(x_key, strMsgSeq.PadRight(40, "0"c))
        objWebReq.Headers.Add(x_msgid, c_msgGet)
        objWebReq.Headers.Add(x_msgseq, strMsgSeq.PadRight(10, "0"c))
        ' ContentLength must match the body later passed to LPblnCommunication, here 5.
        objWebReq.ContentLength = bytSend.Length

        objWebReq.Headers.Add(x_yid, InArg.yid)
        objWebReq.Headers.Add(x_mid, InArg.mid)
        objWebReq.Headers.Add(x_pswd, InArg.pswd)
        objWebReq.Headers.Add(x_item, item)
        objWebReq.Headers.Add(x_ver, "2.00")
        objWebReq.Headers.Add(x_cmdNo, cmdNo)
        objWebReq.Headers.Add(x_extn, strMsgSeq.PadRight(40, "0"c))
        objWebReq.ContentType = "text/plain"
        '---通信・応答待ち
        If LPblnCommunication(bytSend, bytReceive) = False Then
            WriteLog(True, False, "HttpGetBulk", cmdNo, "LPblnCommunicationに失敗")
            Return False
        End If
        Dim LblockKana As Boolean
        LblockKana = False
        ' Parser state: hkano is the number of the field being read, starting at 1. filter is True
        ' while field 7 is read, and its bytes collect in bytwork with datano as the count.
        ' LblockKana is True while field 8 is copied, with datapos counting bytes against datalen.
        ' firstdata turns True once any data byte reaches the file.
        hkano = 1
        ReDim bytwork(0)
        Try
            ' FileMode.Create replaces any earlier rcvFName, so an empty body yields an empty
            ' file.
            fs = New System.IO.FileStream(InArg.rcvFName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            wr = New System.IO.BinaryWriter(fs)
            For lngIndex = 0 To bytReceive.GetUpperBound(0)
                bytwork2 = bytReceive(lngIndex)
                ' A comma ends a field except inside field 8: there hkano = 8 sends every byte to
                ' the data branch, so commas in the data are copied as data.
                If bytwork2 = delsep And hkano <> 8 Then
                    hkano = hkano + 1
                    If hkano = 7 Then
                        filter = True
                    Else
                        filter = False
                    End If
                    If hkano = 8 Then
                        LblockKana = True
                        ' Field 7's bytes are decoded as Shift_JIS and converted to Long, so "3"
                        ' gives 3. Text that is not a number throws InvalidCastException, which
                        ' the bare Catch below rethrows after closing the file.
                        datalen = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(bytwork)
                        ' The delimiter goes before a record's data only after earlier data has
                        ' been written, so it separates records and never leads the file.
                        If firstdata = True Then
                            If InArg.DataDelimiter IsNot Nothing AndAlso InArg.DataDelimiter.Length > 0 Then
                                wr.Write(InArg.DataDelimiter)
                            End If
                        End If
                    Else
                        LblockKana = False
                    End If
                Else
                    If LblockKana = True Then
                        ' Trace for field 7 "3", data "XYZ" and a line feed after it: X, Y and Z
                        ' are written as datapos goes 1, 2, 3. The line feed then finds datapos =
                        ' datalen and takes the Else, so it is written nowhere and the parser
                        ' resets for the next record. With a length of 0, the first byte after the
                        ' comma ends the record.
                        If datapos < datalen Then
                            wr.Write(bytwork2)
                            datapos = datapos + 1
                            firstdata = True
                        Else
                            LblockKana = False
                            hkano = 1
                            datapos = 0
                        End If
                    End If
                    If filter Then
                        ' Any byte outside field 7 resets bytwork to one element. bytwork
                        ' therefore holds exactly field 7 when the comma starting field 8 arrives.
                        ReDim Preserve bytwork(datano)
                        bytwork(datano) = bytwork2
                        datano = datano + 1
                    Else
                        ReDim bytwork(0)
                        datano = 0
                    End If
                End If
            Next

            wr.Close()


        Catch ex As System.IO.IOException
            ' fs is closed directly here because the writer was not closed; 999 marks a local I/O
            ' failure, as in LPblnCommunication.
            If fs IsNot Nothing Then fs.Close()
            objWebRes.Close()
            OutArg.ExceptionStatus = 999
            OutArg.ExceptionMsg = ex.Message
            WriteLog(True, False, "HttpGetBulk", cmdNo, "レスポンスデータのファイル格納に失敗", ex.Message)
            Return (False)
        Catch
            If fs IsNot Nothing Then fs.Close()
            objWebRes.Close()
            Throw
        End Try
        '応答データをAPI領域に展開
        OutArg.Status = objWebRes.GetResponseHeader(x_status)
        ' The headers are read only after the body has been stored; GetResponseHeader gives an
        ' empty string for a header the server did not send.
        OutArg.MsgSeq = objWebRes.GetResponseHeader(x_msgseq)
        OutArg.Extn = objWebRes.GetResponseHeader(x_extn)

        ' Releases the response that LPblnCommunication left open.
        objWebRes.Close()
        WriteLog(False, False, "HttpGetBulk", cmdNo, "処理終了", OutArg.Status)
        Return True
    End Function

    ''' <summary>
    ''' Same exchange and record parsing as HttpGetBulk, but with the re-get message ID and with
    ''' prevCmdNo in the Key header instead of 40 zeros.
    ''' </summary>
    Public Function HttpreGetBulk(ByVal cmdNo As String, ByVal item As String _
                          , ByVal prevCmdNo As String) As Boolean
        Dim strMsgSeq As String = ""
        Dim bytSend As Byte()
        Dim bytReceive As Byte()
        Dim strSend As String
        Dim lngIndex As Long

        WriteLog(False, False, "HttpreGetBulk", cmdNo, "処理開始")
        Dim fs As System.IO.FileStream
        Dim hkano As Integer
        Dim filter As Boolean
        Dim datano As Integer
        Dim datalen As Long
        Dim firstdata As Boolean
        Dim datapos As Long
        Dim writeout As Boolean
        Dim bytwork As Byte()
        Dim delsep As Byte
        Dim wr As System.IO.BinaryWriter
        Dim bytwork2 As Byte
        Const toublesep As Byte = 44    ','
        delsep = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(",")(0)

        LPblnInitialize()

        'API領域のクリア
        OutArg.ExceptionStatus = 0
        OutArg.ExceptionMsg = String.Empty
        OutArg.Status = "000"
        OutArg.MsgSeq = String.Empty
        OutArg.Extn = String.Empty
        OutArg.GotStatus = "000"

        '送信データの作成
        strSend = "dummy"
        bytSend = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strSend)


        '---ヘッダー要素の設定
        objWebReq.Headers.Add(x_uid, InArg.uid)
        objWebReq.Headers.Add(x_status, "000")
        objWebReq.Headers.Add(x_key, prevCmdNo)
        objWebReq.Headers.Add(x_msgid, c_msgReGet)
        objWebReq.Headers.Add(x_msgseq, strMsgSeq.PadRight(10, "0"c))
        objWebReq.ContentLength = bytSend.Length

        objWebReq.Headers.Add(x_yid, InArg.yid)
        objWebReq.Headers.Add(x_mid, InArg.mid)
        objWebReq.Headers.Add(x_pswd, InArg.pswd)
        objWebReq.Headers.Add(x_item, item)
        objWebReq.Headers.Add(x_ver, "2.00")
        objWebReq.Headers.Add(x_cmdNo, cmdNo)
        objWebReq.Headers.Add(x_extn, strMsgSeq.PadRight(40, "0"c))
        objWebReq.ContentType = "text/plain"
        '---通信・応答待ち
        If LPblnCommunication(bytSend, bytReceive) = False Then
            WriteLog(True, False, "HttpreGetBulk", cmdNo, "LPblnCommunicationに失敗")
            Return False
        End If
        Dim LblockKana As Boolean
        LblockKana = False
        hkano = 1
        ReDim bytwork(0)
        Try
            fs = New System.IO.FileStream(InArg.rcvFName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            wr = New System.IO.BinaryWriter(fs)
            ' This loop matches the one in HttpGetBulk, so a change to the record format must be
            ' made in both.
            For lngIndex = 0 To bytReceive.GetUpperBound(0)
                bytwork2 = bytReceive(lngIndex)
                If bytwork2 = delsep And hkano <> 8 Then
                    hkano = hkano + 1
                    If hkano = 7 Then
                        filter = True
                    Else
                        filter = False
                    End If
                    If hkano = 8 Then
                        LblockKana = True
                        datalen = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(bytwork)
                        If firstdata = True Then
                            If InArg.DataDelimiter IsNot Nothing AndAlso InArg.DataDelimiter.Length > 0 Then
                                wr.Write(InArg.DataDelimiter)
                            End If
                        End If
                    Else
                        LblockKana = False
                    End If
                Else
                    If LblockKana = True Then
                        If datapos < datalen Then
                            wr.Write(bytwork2)
                            datapos = datapos + 1
                            firstdata = True
                        Else
                            LblockKana = False
                            hkano = 1
                            datapos = 0
                        End If
                    End If
                    If filter Then
                        ReDim Preserve bytwork(datano)
                        bytwork(datano) = bytwork2
                        datano = datano + 1
                    Else
                        ReDim bytwork(0)
                        datano = 0
                    End If
                End If
            Next

            wr.Close()


        Catch ex As System.IO.IOException
            If fs IsNot Nothing Then fs.Close()
            objWebRes.Close()
            OutArg.ExceptionStatus = 999
            OutArg.ExceptionMsg = ex.Message
            WriteLog(True, False, "HttpGetBulk", cmdNo, "レスポンスデータのファイル格納に失敗", ex.Message)
            Return (False)
        Catch
            If fs IsNot Nothing Then fs.Close()
            objWebRes.Close()
            Throw
        End Try
        '応答データをAPI領域に展開
        OutArg.Status = objWebRes.GetResponseHeader(x_status)
        OutArg.MsgSeq = objWebRes.GetResponseHeader(x_msgseq)
        OutArg.Extn = objWebRes.GetResponseHeader(x_extn)

        objWebRes.Close()
        WriteLog(False, False, "HttpreGetBulk", cmdNo, "処理終了", OutArg.Status)
        Return True
    End Function

    ''' <summary>
    ''' Sends the finish notice carrying the caller's MsgSeq unpadded and copies the answer headers
    ''' into OutArg. LPblnCommunication reads the response body, which is then discarded.
    ''' </summary>
    Public Function HttpFinishGet(ByVal cmdNo As String, ByVal item As String _
                             , ByVal MsgSeq As String) As Boolean
        Dim strMsgSeq As String = ""
        Dim bytSend As Byte()
        Dim bytReceive As Byte()
        Dim strSend As String

        WriteLog(False, False, "HttpFinishGet", cmdNo, "処理開始")

        LPblnInitialize()

        'API領域のクリア
        OutArg.ExceptionStatus = 0
        OutArg.ExceptionMsg = String.Empty
        OutArg.Status = "000"
        OutArg.MsgSeq = String.Empty
        OutArg.Extn = String.Empty
        OutArg.GotStatus = "000"

        '送信データの作成
        strSend = "dummy"
        bytSend = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strSend)


        '---ヘッダー要素の設定
        objWebReq.Headers.Add(x_uid, InArg.uid)
        objWebReq.Headers.Add(x_status, "000")
        objWebReq.Headers.Add(x_key, strMsgSeq.PadRight(40, "0"c))
        objWebReq.Headers.Add(x_msgid, c_msgResult)
        objWebReq.Headers.Add(x_msgseq, MsgSeq)
        objWebReq.ContentLength = bytSend.Length

        objWebReq.Headers.Add(x_yid, InArg.yid)
        objWebReq.Headers.Add(x_mid, InArg.mid)
        objWebReq.Headers.Add(x_pswd, InArg.pswd)
        objWebReq.Headers.Add(x_item, item)
        objWebReq.Headers.Add(x_ver, "2.00")
        objWebReq.Headers.Add(x_cmdNo, cmdNo)
        objWebReq.Headers.Add(x_extn, strMsgSeq.PadRight(40, "0"c))
        objWebReq.ContentType = "text/plain"
        '---通信・応答待ち
        If LPblnCommunication(bytSend, bytReceive) = False Then
            WriteLog(True, False, "HttpFinishGet", cmdNo, "LPblnCommunicationに失敗")
            Return False
        End If

        '応答データをAPI領域に展開
        OutArg.Status = objWebRes.GetResponseHeader(x_status)
        OutArg.MsgSeq = objWebRes.GetResponseHeader(x_msgseq)
        OutArg.Extn = objWebRes.GetResponseHeader(x_extn)
        objWebRes.Close()
        WriteLog(False, False, "HttpFinishGet", cmdNo, "処理終了", OutArg.Status)
        Return True
    End Function

    ''' <summary>
    ''' Sends the send-start message with zero-padded Key, MsgSeq and Extn and the "dummy" body,
    ''' then fills OutArg from the response headers; no file is read or written.
    ''' </summary>
    Public Function HttpStartSend(ByVal cmdNo As String, ByVal item As String) As Boolean
        Dim strMsgSeq As String = ""
        Dim bytSend As Byte()
        Dim bytReceive As Byte()
        Dim strSend As String
        WriteLog(False, False, "HttpStartSend", cmdNo, "処理開始")

        LPblnInitialize()

        'API領域のクリア
        OutArg.ExceptionStatus = 0
        OutArg.ExceptionMsg = String.Empty
        OutArg.Status = "000"
        OutArg.MsgSeq = String.Empty
        OutArg.Extn = String.Empty
        OutArg.GotStatus = "000"

        '送信データの作成
        strSend = "dummy"
        bytSend = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strSend)


        '---ヘッダー要素の設定
        objWebReq.Headers.Add(x_uid, InArg.uid)
        objWebReq.Headers.Add(x_status, "000")
        objWebReq.Headers.Add(x_key, strMsgSeq.PadRight(40, "0"c))
        objWebReq.Headers.Add(x_msgid, c_msgStart)
        objWebReq.Headers.Add(x_msgseq, strMsgSeq.PadRight(10, "0"c))
        objWebReq.ContentLength = bytSend.Length

        objWebReq.Headers.Add(x_yid, InArg.yid)
        objWebReq.Headers.Add(x_mid, InArg.mid)
        objWebReq.Headers.Add(x_pswd, InArg.pswd)
        objWebReq.Headers.Add(x_item, item)
        objWebReq.Headers.Add(x_ver, "2.00")
        objWebReq.Headers.Add(x_cmdNo, cmdNo)
        objWebReq.Headers.Add(x_extn, strMsgSeq.PadRight(40, "0"c))
        objWebReq.ContentType = "text/plain"
        '---通信・応答待ち
        If LPblnCommunication(bytSend, bytReceive) = False Then
            WriteLog(True, False, "HttpStartSend", cmdNo, "LPblnCommunicationに失敗")
            Return False
        End If

        '応答データをAPI領域に展開
        OutArg.Status = objWebRes.GetResponseHeader(x_status)
        OutArg.MsgSeq = objWebRes.GetResponseHeader(x_msgseq)
        OutArg.Extn = objWebRes.GetResponseHeader(x_extn)

        objWebRes.Close()
        WriteLog(False, False, "HttpStartSend", cmdNo, "処理終了", OutArg.Status)
        Return True
    End Function

    ''' <summary>
    ''' Sends the whole content of InArg.sndFName as the body, with the data-send message ID and the
    ''' caller's MsgSeq, then fills OutArg from the response headers.
    ''' </summary>
    Public Function HttpSend(ByVal cmdNo As String, ByVal item As String _
                             , ByVal MsgSeq As String) As Boolean

        Dim strMsgSeq As String = ""
        Dim bytSend As Byte()
        Dim bytReceive As Byte()
        Dim BinReader As BinaryReader
        Dim strSend As String
        WriteLog(False, False, "HttpSend", cmdNo, "処理開始")

        LPblnInitialize()

        'API領域のクリア
        OutArg.ExceptionStatus = 0
        OutArg.ExceptionMsg = String.Empty
        OutArg.Status = "000"
        OutArg.MsgSeq = String.Empty
        OutArg.Extn = String.Empty
        OutArg.GotStatus = "000"
        '送信データの作成
        Try
            ' The file is read entirely into memory. Only an IOException, which covers a missing
            ' file or folder, returns False with 999; other errors, such as denied access,
            ' propagate.
            Dim fs As New FileStream(InArg.sndFName, FileMode.Open, FileAccess.Read)
            BinReader = New BinaryReader(fs)
            bytSend = BinReader.ReadBytes(fs.Length)
            BinReader.Close()
        Catch ex As IOException
            OutArg.ExceptionStatus = 999
            OutArg.ExceptionMsg = ex.Message
            WriteLog(True, False, "HttpSend", cmdNo, "リクエストデータの取得に失敗", ex.Message)
            Return (False)
        End Try


        '---ヘッダー要素の設定
        objWebReq.Headers.Add(x_uid, InArg.uid)
        objWebReq.Headers.Add(x_status, "000")
        objWebReq.Headers.Add(x_key, strMsgSeq.PadRight(40, "0"c))
        objWebReq.Headers.Add(x_msgid, c_msgSend)
        objWebReq.Headers.Add(x_msgseq, MsgSeq)
        ' ContentLength follows the file size, so an empty file sends an empty body.
        objWebReq.ContentLength = bytSend.Length

        objWebReq.Headers.Add(x_yid, InArg.yid)
        objWebReq.Headers.Add(x_mid, InArg.mid)
        objWebReq.Headers.Add(x_pswd, InArg.pswd)
        objWebReq.Headers.Add(x_item, item)
        objWebReq.Headers.Add(x_ver, "2.00")
        objWebReq.Headers.Add(x_cmdNo, cmdNo)
        objWebReq.Headers.Add(x_extn, strMsgSeq.PadRight(40, "0"c))
        objWebReq.ContentType = "text/plain"
        '---通信・応答待ち
        If LPblnCommunication(bytSend, bytReceive) = False Then
            WriteLog(True, False, "HttpSend", cmdNo, "LPblnCommunicationに失敗")
            Return False
        End If

        '応答データをAPI領域に展開
        OutArg.Status = objWebRes.GetResponseHeader(x_status)
        OutArg.MsgSeq = objWebRes.GetResponseHeader(x_msgseq)
        OutArg.Extn = objWebRes.GetResponseHeader(x_extn)
        objWebRes.Close()
        WriteLog(False, False, "HttpSend", cmdNo, "処理終了", OutArg.Status)
        Return True
    End Function

    ''' <summary>
    ''' Asks for the status of command targetcmdNo, sent in the Key header. The response body,
    ''' decoded as Shift_JIS, goes into OutArg.GotStatus alongside the usual headers.
    ''' </summary>
    Public Function HttpGetStatus(ByVal cmdNo As String _
                                  , ByVal item As String _
                                  , ByVal targetcmdNo As String) As Boolean

        Dim strMsgSeq As String = ""
        Dim bytSend As Byte()
        Dim bytReceive As Byte()
        Dim strSend As String
        Dim strReceive As String

        WriteLog(False, False, "HttpGetStatus", cmdNo, "処理開始")

        LPblnInitialize()

        'API領域のクリア
        OutArg.ExceptionStatus = 0
        OutArg.ExceptionMsg = String.Empty
        OutArg.Status = "000"
        OutArg.MsgSeq = String.Empty
        OutArg.Extn = String.Empty
        OutArg.GotStatus = "000"
        '---ヘッダー要素の設定
        strSend = "dummy"
        bytSend = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strSend)
        objWebReq.Headers.Add(x_uid, InArg.uid)
        objWebReq.Headers.Add(x_status, "000")
        objWebReq.Headers.Add(x_key, targetcmdNo)
        objWebReq.Headers.Add(x_msgid, c_msgCommand)
        objWebReq.Headers.Add(x_msgseq, strMsgSeq.PadRight(10, "0"c))
        objWebReq.ContentLength = bytSend.Length

        objWebReq.Headers.Add(x_yid, InArg.yid)
        objWebReq.Headers.Add(x_mid, InArg.mid)
        objWebReq.Headers.Add(x_pswd, InArg.pswd)
        objWebReq.Headers.Add(x_item, item)
        objWebReq.Headers.Add(x_ver, "2.00")
        objWebReq.Headers.Add(x_cmdNo, cmdNo)
        objWebReq.Headers.Add(x_extn, strMsgSeq.PadRight(40, "0"c))
        objWebReq.ContentType = "text/plain"
        '---通信・応答待ち
        If LPblnCommunication(bytSend, bytReceive) = False Then
            WriteLog(True, False, "HttpGetStatus", cmdNo, "LPblnCommunicationに失敗")
            Return False
        End If
        ' The whole body is decoded without trimming, so any trailing line break from the server
        ' stays in GotStatus.
        strReceive = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(bytReceive)

        '応答データをAPI領域に展開
        OutArg.Status = objWebRes.GetResponseHeader(x_status)
        OutArg.MsgSeq = objWebRes.GetResponseHeader(x_msgseq)
        OutArg.Extn = objWebRes.GetResponseHeader(x_extn)
        OutArg.GotStatus = strReceive
        objWebRes.Close()
        WriteLog(False, False, "HttpGetStatus", cmdNo, "処理終了", OutArg.Status)
        Return True
    End Function
    ''' <summary>
    ''' Does nothing: each Http* method closes its own response, and the request, cookie container
    ''' and certificates are left to garbage collection.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' 次のコマンド番号(X-HTTP-CmdNo)。レジストリ(HKCU c_strRegPath の c_strRegName)の番号を 1 進めて返す(10 桁)
    ''' </summary>
    Public Function GetCmdNo() As String
        Dim lngNo As Long
        ' CreateSubKey opens the key or creates it, so a user's first call starts from the default
        ' "0" and returns "0000000001".
        Using objKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(c_strRegPath)
            ' Val reads the leading numeric part of the stored text, so a non-numeric value counts
            ' as 0.
            lngNo = CLng(Val(objKey.GetValue(c_strRegName, "0"))) + 1
            ' After 9999999999, the largest ten-digit value, the counter wraps: a stored
            ' 9999999999 yields "0000000001".
            If lngNo > 9999999999L Then lngNo = 1
            objKey.SetValue(c_strRegName, lngNo.ToString())
        End Using
        ' The new value is stored before it is returned, so every call hands out a new number even
        ' if the caller never uses it. For example, a stored "41" gives "0000000042".
        Return lngNo.ToString("0000000000")
    End Function
#End Region

End Class
