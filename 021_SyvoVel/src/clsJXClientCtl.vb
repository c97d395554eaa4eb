' Drives an external client executable entirely through files under one install directory. It
' places connection and operation settings, writes a parameter file, launches the executable and
' waits for it to exit, then reads key=value status files and lists the data files left behind. A
' receive or send runs setParamFile, runCommand, getCommunicationResult and then getRecvFileInfo
' or getSendFileInfo in that order, because each step reads what the step before it wrote. The
' public fields AllResultCode, AllErrMsg, RecvFileCount, ErrFileCount and ResultFlg, and the
' private docRtn and serverRtn, carry results between these calls and out to the caller.
' SendDataCopySet stages the file to send beforehand, and ResultFileDel empties the status and
' data folders afterwards.
Imports WeldeVio.clsCommon

''' <summary>
''' One instance is tied to one install directory, and its result fields are shared by every run
''' made through it, with each run overwriting them.
''' </summary>
Public Class clsJXClientCtl

    '==========================
    '   定数
    '==========================
    Private Const JXClientModule As String = "JX_Module.exe" 'JXClient起動モジュール
    ''' <summary>
    ''' setParamFile writes this name under c_ParamDir and replaces any earlier file of that name.
    ''' </summary>
    Private Const c_ParamFileName As String = "parameter.dat" 'パラメータファイル名
    ''' <summary>
    ''' The four conf and tran folders below are the targets of setSettingFile; each incoming file
    ''' keeps its own name and replaces a file of the same name there.
    ''' </summary>
    Private Const c_confServerDir As String = "conf\server" 'サーバ情報接続設定ファイルパス
    Private Const c_confPartyDir As String = "conf\party" '業務情報接続設定ファイルパス
    Private Const c_confServerOperationDir As String = "tran\Server" 'サーバ情報運用設定ファイルパス
    Private Const c_confPartyOperationDir As String = "tran\party" '業務情報運用設定ファイルパス
    Private Const c_ParamDir As String = "data\param" 'パラメータファイルパス
    ''' <summary>
    ''' Joined with c_ExtensionSTS this gives data\sts\status.sts, which sits in the same folder as
    ''' the per-document and server status files that ResultFileDel clears.
    ''' </summary>
    Private Const c_status As String = "data\sts\status" '結果ファイル名（相対パス）
    ''' <summary>
    ''' getRecvFileInfo lists the ok folder when the completion code is in 000–009 and the ng folder
    ''' otherwise, and ResultFileDel(0) empties both folders.
    ''' </summary>
    Private Const c_RecvDataOK As String = "data\receive\ok"   '受信処理成功
    ''' <summary>
    ''' SendDataCopySet copies the file to send into this folder under a three-letter name.
    ''' </summary>
    Private Const c_SendData As String = "data\send\request"  'JX-Clientへの連携データ置き場所
    Private Const c_RecvDataNG As String = "data\receive\ng"   '受信処理失敗
    ''' <summary>
    ''' Send result folders read by getSendFileInfo and emptied by ResultFileDel(1).
    ''' </summary>
    Private Const c_SendDataOK As String = "data\send\ok"
    Private Const c_SendDataNG As String = "data\send\ng"
    ''' <summary>
    ''' getSeverDocumentResult scans this folder for document and server status files, and
    ''' ResultFileDel empties it for both kinds of run.
    ''' </summary>
    Private Const c_SendDataSTS As String = "data\sts"
    ''' <summary>
    ''' Compared with the first six characters of each status file name to find the server status
    ''' file.
    ''' </summary>
    Private Const c_Server As String = "server"
    Private Const c_ExtensionSTS As String = ".sts"
    ''' <summary>
    ''' getCommunicationResult needs returnCode, count and errorCount in status.sts; each one that
    ''' is missing fails the call with its own code.
    ''' </summary>
    Private Const c_returnCode As String = "returnCode" '結果項目
    Private Const c_count As String = "count"            '件数
    Private Const c_errorCount As String = "errorCount"  'エラー件数
    Private Const c_serverNo As String = "serverNo"      '中継サーバ番号
    Public Const c_JXClinetEnvironment As String = "conf\Environment.xml"  'JXClient環境定義
    'JX-Client本体をインストールするパス
    Private strInstallDir As String
    'JX-Clientの完了コード
    ''0：処理成功（受信件数0件不在件数0件）
    ''1：取引処理成功（受信件数1件以上不在件数0件）
    ''10：処理失敗
    ''11～99：5通信部での失敗
    ''100～299：全てのSRVに対してNGで失敗
    ''300～499：全てのSRVに対して、対象ドキュメントIDの取引に対して失敗
    ''500～700：内部エラー(4101～7174)
    Private Const c_RecvOKCode As String = "22"
    ''' <summary>
    ''' c_RecvErrCode and c_SendErrCode are the prefixes put in front of the client's completion
    ''' code in JXC_DATA_INFO.ResultCode for failed receive and send results.
    ''' </summary>
    Private Const c_RecvErrCode As String = "23"
    ''' <summary>
    ''' Prefixes for successful results, placed before the completion code; for example "24" and
    ''' "000" give "24000", and "22" and "001" give "22001".
    ''' </summary>
    Private Const c_SendOKCode As String = "24"
    Private Const c_SendErrCode As String = "25"

    '==========================
    '   構造体
    '==========================
    Public Structure JXC_DATA_INFO
        ''' <summary>
        ''' First three characters of the data file name, which is the code that SendDataCopySet
        ''' gives a staged file; it is empty in placeholder entries.
        ''' </summary>
        Public DataID As String               'データID
        ''' <summary>
        ''' True for entries built from an ok folder and False for entries built from an ng folder.
        ''' </summary>
        Public ResultFlg As Boolean           '結果ファイル
        ''' <summary>
        ''' Creation time of the data file, or the current time for a placeholder entry.
        ''' </summary>
        Public CommEndTime As Date            '完了時間
        Public FilePath As String             'ファイルパス
        ''' <summary>
        ''' Empty for successful file entries; the receive placeholder for success leaves it unset.
        ''' </summary>
        Public ErrMsg As String              'エラーメッセージ
        ''' <summary>
        ''' A two-digit prefix followed by a completion code; for example "23" and "105" give
        ''' "23105".
        ''' </summary>
        Public ResultCode As String           '結果コード
        ''' <summary>
        ''' Length of the data file in bytes, or 0 for a placeholder.
        ''' </summary>
        Public FileSize As Long               'ファイルサイズ
    End Structure

    '==========================
    '   プロパティ
    '==========================
    '   結果ファイル中raturnCodeの値
    Private docRtn As String
    ''' <summary>
    ''' docRtn and serverRtn hold the returnCode that getSeverDocumentResult reads from a document
    ''' status file and from the server status file. When no such file is found, they keep whatever
    ''' an earlier call left, which may be Nothing.
    ''' </summary>
    Private serverRtn As String
    '   結果ファイル中count値(受信件数【受信処理】)
    Public RecvFileCount As Integer
    '   処理結果フラグ
    Public ResultFlg As Boolean = True
    '   通信エラーメッセージ
    Public AllErrMsg As String
    '   通信全体結果コード
    Public AllResultCode As String
    '   エラー件数(フルパス)
    Public ErrFileCount As Integer


    ''' <summary>
    ''' クラス初期化
    ''' </summary>
    ''' <param name="paraInstallDir">JX-Clientインストールパス</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal paraInstallDir As String)
        ' Nothing is checked here. Every other method builds its paths from this value, so call
        ' checkInstallDir first when the directory may not hold the executable.
        strInstallDir = paraInstallDir
    End Sub

    ''' <summary>
    ''' JXClientインストールパスの有効性チェック
    ''' </summary>
    ''' <param name="strDir"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function checkInstallDir(ByVal strDir As String) As Boolean
        Try
            ' Only tests that the executable exists in strDir and does not look at the conf or
            ' data folders the other methods need. Path errors such as invalid characters surface
            ' as exceptions that are rethrown to the caller.
            checkInstallDir = IO.File.Exists(IO.Path.Combine(strDir, JXClientModule))
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 接続設定ファイル、運用ファイルの場所設定
    ''' </summary>
    ''' <param name="strServerInfoFile">外部サーバーより取得した、サーバ情報接続設定ファイルフルパス</param>
    ''' <param name="strServerOperationFile">外部サーバーより取得した、サーバ情報運用設定ファイルフルパス</param>
    ''' <param name="strPartyInfoFile">外部サーバーより取得した、業務情報接続設定ファイルフルパス</param>
    ''' <param name="strPartyOperationFile">外部サーバーより取得した、業務情報運用設定ファイルフルパス</param>
    ''' <remarks></remarks>
    Public Sub setSettingFile(ByVal strServerInfoFile As String, ByVal strServerOperationFile As String, _
                              ByVal strPartyInfoFile As String, ByVal strPartyOperationFile As String)
        Try
            '■ファイルコピーとファイル削除
            'サーバ情報接続設定ファイルの場所置く
            Dim strDestFileName As String
            strDestFileName = IO.Path.GetFileName(strServerInfoFile)
            ' Copies with overwrite into install dir\conf\server and keeps the source file name;
            ' the destination folder must already exist, or File.Copy throws.
            IO.File.Copy(strServerInfoFile, IO.Path.Combine(IO.Path.Combine(strInstallDir, c_confServerDir), strDestFileName), True)
            '業務情報接続設定ファイルの場所置く
            strDestFileName = IO.Path.GetFileName(strPartyInfoFile)
            IO.File.Copy(strPartyInfoFile, IO.Path.Combine(IO.Path.Combine(strInstallDir, c_confPartyDir), strDestFileName), True)
            'サーバ情報運用設定ファイルの場所置く
            strDestFileName = IO.Path.GetFileName(strServerOperationFile)
            IO.File.Copy(strServerOperationFile, IO.Path.Combine(IO.Path.Combine(strInstallDir, c_confServerOperationDir), strDestFileName), True)
            '業務情報運用設定ファイルの場所置く
            strDestFileName = IO.Path.GetFileName(strPartyOperationFile)
            IO.File.Copy(strPartyOperationFile, IO.Path.Combine(IO.Path.Combine(strInstallDir, c_confPartyOperationDir), strDestFileName), True)
            '設定ファイルの削除
            IO.File.Delete(strServerInfoFile)
            IO.File.Delete(strPartyInfoFile)
            IO.File.Delete(strServerOperationFile)
            IO.File.Delete(strPartyOperationFile)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' パラメータファイルの作成
    ''' </summary>
    ''' <param name="strMode">モード　['10'受信 '20'送信]</param>
    ''' <param name="strID">ユーザＩＤ</param>
    ''' <param name="strServerNo">中継サーバ番号　[2桁の数字を“,”で区切って複数指定可能]</param>
    ''' <param name="strPartyNo">利用者番号　[2桁の数字を“,”で区切って複数指定可能]</param>
    ''' <param name="strDocNo">文書番号</param>
    ''' <remarks></remarks>
    Private Function setParamFile(ByVal strMode As String, ByVal strID As String, _
                                  ByVal strServerNo As String, ByVal strPartyNo As String, _
                                  ByVal strDocNo As String, Optional ByVal DebugMode As Boolean = False) As String
        Dim strParamFile As String
        Dim strContent As String
        Dim sw As IO.StreamWriter

        Try
            ' Always the same full path, install dir\data\param\parameter.dat; passing False to
            ' StreamWriter replaces any previous content.
            strParamFile = IO.Path.GetFullPath(IO.Path.Combine( _
                            IO.Path.Combine(strInstallDir, c_ParamDir), c_ParamFileName))
            sw = New System.IO.StreamWriter(strParamFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

            ' Each setting is one key=value pair ended by a bare carriage return (vbCr), not CR
            ' LF; mode is 10 for receive and 20 for send, as the calling methods pass.
            strContent = "mode=" & strMode & vbCr
            strContent = strContent & "userId=" & strID & vbCr
            strContent = strContent & "serverNo=" & strServerNo & vbCr
            strContent = strContent & "partyNo=" & strPartyNo & vbCr
            strContent = strContent & "documentNo=" & strDocNo & vbCr
            'デバッグの資料より追加
            strContent = strContent & "communicationDate=" & vbCr
            strContent = strContent & "executeNo=" & vbCr
            ' runReceive and runSend always pass False here, so the file always gets visible =
            ' False, and their DebugMode only changes the window style chosen in runCommand.
            If DebugMode = True Then
                strContent = strContent & "visible = true" & vbCr
            Else
                strContent = strContent & "visible = False" & vbCr
            End If
            strContent = strContent & "popupDisable = true" & vbCr
            strContent = strContent & "demoMode = False" & vbCr
            strContent = strContent & "zeroResultOut = True" & vbCr
            strContent = strContent & "protectKey=" & vbCr

            sw.Write(strContent)

        Catch ex As Exception
            Throw ex
        Finally
            Try
                ' sw is Nothing if the StreamWriter constructor threw; the inner Try swallows the
                ' resulting Close failure, so the original exception still reaches the caller.
                sw.Close()
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' 受信処理　処理を行う
    ''' </summary>
    ''' <param name="strServerNo">中継サーバ番号　[2桁の数字を“,”で区切って複数指定可能]</param>
    ''' <param name="strPartyNo">利用者番号　[2桁の数字を“,”で区切って複数指定可能]</param>
    ''' <remarks></remarks>
    Public Function runReceive(ByVal strServerNo As String, ByVal strPartyNo As String, _
                                Optional ByVal DebugMode As Boolean = False) As JXC_DATA_INFO()
        Dim JXC_DATA_INFO_Rtn() As JXC_DATA_INFO

        ' The steps run strictly in order: parameter file, blocking run of the executable, status
        ' parsing, then listing of the receive folders. Each step reads the files the previous one
        ' produced.
        Try
            'パラメータファイル作成
            setParamFile("10", "", strServerNo, strPartyNo, "", False)

            'コマンドの実行
            runCommand(DebugMode)

            '処理結果の取得
            If getCommunicationResult() = False Then
                ' Nothing means status.sts was missing or lacked a required key; AllErrMsg and
                ' AllResultCode then hold the reason, for example 27910 for a missing file.
                Return Nothing
            End If

            '受信情報の取得
            JXC_DATA_INFO_Rtn = getRecvFileInfo()

            ' Even a failed receive returns an array here, because a completion code of 010 or
            ' above yields entries with ResultFlg False, so the caller must check each entry.
            Return JXC_DATA_INFO_Rtn

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 送信処理
    ''' </summary>
    ''' <param name="strServerNo">中継サーバ番号　[2桁の数字を“,”で区切って複数指定可能]</param>
    ''' <param name="strPartyNo">利用者番号　[2桁の数字を“,”で区切って複数指定可能]</param>
    ''' <param name="strDocNo">文書番号</param>
    ''' <remarks></remarks>
    Public Function runSend(ByVal strServerNo As String, ByVal strPartyNo As String, _
                            ByVal strDocNo As String, _
                            Optional ByVal DebugMode As Boolean = False) As JXC_DATA_INFO()
        Dim JXC_DATA_INFO_Rtn() As JXC_DATA_INFO

        ' Same order as runReceive, except that mode 20 and the document number go into the
        ' parameter file; SendDataCopySet is the method that places the file to send in
        ' data\send\request.
        Try
            'パラメータファイル作成
            setParamFile("20", "", strServerNo, strPartyNo, strDocNo, False)

            'コマンドの実行
            runCommand(DebugMode)

            '処理結果の取得
            If getCommunicationResult() = False Then
                Return Nothing
            End If

            '送信情報の取得
            JXC_DATA_INFO_Rtn = getSendFileInfo()

            ' A one-entry array from getSendFileInfo; on failure, that method has also set the
            ' class ResultFlg to False.
            Return JXC_DATA_INFO_Rtn

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' コマンド実行
    ''' </summary>
    ''' <param name="DebugMode">デバッグモード</param>
    ''' <remarks></remarks>
    Private Sub runCommand(Optional ByVal DebugMode As Boolean = False)
        Dim strModuleAbspath As String
        Dim intReturn As Int32

        Try
            strModuleAbspath = IO.Path.GetFullPath(IO.Path.Combine(strInstallDir, JXClientModule))
            ' Shell with Wait True and Timeout -1 blocks until the process exits, so the status
            ' and data files are complete before getCommunicationResult reads them. DebugMode
            ' shows and focuses the window; otherwise the process runs hidden.
            If DebugMode Then
                intReturn = Shell(strModuleAbspath, AppWinStyle.NormalFocus, True, -1)
            Else
                intReturn = Shell(strModuleAbspath, AppWinStyle.Hide, True, -1)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 通信結果の取得と（送信ファイル取得元、受信ファイル格納先）
    ''' </summary>
    ''' <returns>True:通信正常完了 False:通信異常完了</returns>
    ''' <remarks></remarks>
    Public Function getCommunicationResult() As Boolean
        Dim strSTSFilePath As String
        ' A fresh table on each call, so keys from a previous status file never carry over.
        Dim hashStatus As New Hashtable
        Dim sr As IO.StreamReader
        Dim strLine As String

        Try
            'ステータスファイルの場所、status.sts
            strSTSFilePath = IO.Path.Combine(strInstallDir, c_status & c_ExtensionSTS)
            ' A missing status file is reported as code 27910 and a False return, without an
            ' exception.
            If IO.File.Exists(strSTSFilePath) = False Then
                AllErrMsg = "結果ファイルが存在しませんでした"
                AllResultCode = "27910"
                ResultFlg = False
                Return False
            End If

            sr = New System.IO.StreamReader(strSTSFilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            strLine = sr.ReadLine

            While IsNothing(strLine) <> True
                ' Only lines with '=' after the first character are kept. The key is the text
                ' before the first '=' and the value is the text between the first and second '=',
                ' so "count=3" stores count as "3". A repeated key makes Hashtable.Add throw,
                ' which the Catch turns into 27999.
                If strLine.IndexOf("=") > 0 Then
                    hashStatus.Add(strLine.Split("=")(0), strLine.Split("=")(1))
                End If
                strLine = sr.ReadLine
            End While

            '完了コードの取得
            If hashStatus.Contains(c_returnCode) = True Then
                ' The code is kept as text, so the later Select Case statements compare it as a
                ' string, for example "001".
                AllResultCode = hashStatus(c_returnCode)
            Else
                ' The keys are checked in a fixed order (returnCode, count, errorCount), and the
                ' first one missing sets 27911, 27912 or 27913.
                AllErrMsg = "結果ファイルに完了コードが存在しませんでした"
                AllResultCode = "27911"
                ResultFlg = False
                Return False
            End If
            '件数の取得
            If hashStatus.Contains(c_count) = True Then
                ' count and errorCount are converted to Integer on assignment; a non-numeric value
                ' throws and ends in 27999.
                RecvFileCount = hashStatus(c_count)
            Else
                AllErrMsg = "結果ファイルに件数が存在しませんでした"
                AllResultCode = "27912"
                ResultFlg = False
                Return False
            End If
            'エラー件数
            If hashStatus.Contains(c_errorCount) = True Then
                ErrFileCount = hashStatus(c_errorCount)
            Else
                AllErrMsg = "結果ファイルにエラー件数が存在しませんでした"
                AllResultCode = "27913"
                ResultFlg = False
                Return False
            End If

            ' True only when all three keys were found. ResultFlg is not touched on this path, so
            ' a False left by an earlier failure on the instance remains.
            Return True

        Catch ex As Exception
            ' Any exception, including an unreadable file or a bad number, sets 27999 and clears
            ' ResultFlg before being rethrown; AllErrMsg is not changed.
            AllResultCode = "27999"
            ResultFlg = False
            Throw ex
        Finally
            Try
                ' sr is still Nothing when the file was missing, so this Close can throw, and the
                ' failure is ignored.
                sr.Close()
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' 受信情報の取得 
    ''' </summary>
    ''' <returns>受信ファイルの情報配列</returns>
    ''' <remarks></remarks>
    Public Function getRecvFileInfo() As JXC_DATA_INFO()
        Dim RecvFiles As String()
        Dim recvFileInfo() As JXC_DATA_INFO

        Try
            '受信処理自体は完了しているので完了コードは確実に0-700までに入っている

            Select Case AllResultCode
                ' AllResultCode is compared as text, so a three-digit zero-padded code is
                ' expected: "005" falls in 000–009 (success) and "022" in 010–999 (failure). A
                ' code in neither range leaves recvFileInfo as Nothing, which is what gets
                ' returned.
                Case "000" To "009"
                    '受信成功
                    RecvFiles = IO.Directory.GetFiles(IO.Path.Combine(strInstallDir, c_RecvDataOK))
                    ' An empty ok folder still yields one placeholder entry with ResultFlg True,
                    ' an empty DataID and path, and no ResultCode.
                    If RecvFiles.Length = 0 Then
                        ReDim Preserve recvFileInfo(0)
                        recvFileInfo(0).DataID = String.Empty
                        recvFileInfo(0).ResultFlg = True
                        recvFileInfo(0).CommEndTime = Now
                        recvFileInfo(0).FilePath = String.Empty
                        recvFileInfo(0).FileSize = 0
                    Else
                        For intCounter As Integer = 0 To RecvFiles.Length - 1
                            ' ReDim Preserve grows the array by one per file and keeps the earlier
                            ' entries; the order follows Directory.GetFiles.
                            ReDim Preserve recvFileInfo(intCounter)
                            ' For example, a file named "ASH_x.dat" gives DataID "ASH", which
                            ' getSeverDocumentResult later matches against status file names.
                            recvFileInfo(intCounter).DataID = IO.Path.GetFileName(RecvFiles(intCounter)).Substring(0, 3)
                            recvFileInfo(intCounter).ResultFlg = True
                            recvFileInfo(intCounter).CommEndTime = New IO.FileInfo(RecvFiles(intCounter)).CreationTime
                            recvFileInfo(intCounter).FilePath = RecvFiles(intCounter)
                            recvFileInfo(intCounter).ErrMsg = ""
                            recvFileInfo(intCounter).ResultCode = c_RecvOKCode & AllResultCode
                            recvFileInfo(intCounter).FileSize = New IO.FileInfo(RecvFiles(intCounter)).Length
                        Next
                    End If
                Case "010" To "999"
                    '受信失敗
                    RecvFiles = IO.Directory.GetFiles(IO.Path.Combine(strInstallDir, c_RecvDataNG))
                    ' An empty ng folder yields one failure entry. Its DataID is empty, so
                    ' getSeverDocumentResult can match no document status file and only serverRtn
                    ' is refreshed, which is why this branch looks at serverRtn alone.
                    If RecvFiles.Length = 0 Then
                        ReDim Preserve recvFileInfo(0)
                        recvFileInfo(0).DataID = String.Empty
                        recvFileInfo(0).ResultFlg = False
                        recvFileInfo(0).CommEndTime = Now
                        recvFileInfo(0).FilePath = String.Empty
                        recvFileInfo(0).FileSize = 0

                        getSeverDocumentResult(recvFileInfo(0).DataID)
                        Select Case AllResultCode
                            Case "010"
                                ' For the general failure code 010, a server code that is also 010
                                ' is reported with the overall code; any other server code, for
                                ' example 105, becomes the entry's code "23105".
                                If serverRtn = "010" Then
                                    recvFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー、ドキュメントエラー】が発生しました"
                                    recvFileInfo(0).ResultCode = c_RecvErrCode & AllResultCode
                                Else
                                    recvFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー】が発生しました"
                                    recvFileInfo(0).ResultCode = c_RecvErrCode & serverRtn
                                End If
                            ' The other codes map by range straight to a message and to "23" plus
                            ' the overall code; for example "350" gives "23350" with a
                            ' document-error message.
                            Case "011" To "099"
                                recvFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー、ドキュメントエラー】が発生しました"
                                recvFileInfo(0).ResultCode = c_RecvErrCode & AllResultCode
                            Case "100" To "299"
                                recvFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー】が発生しました"
                                recvFileInfo(0).ResultCode = c_RecvErrCode & AllResultCode
                            Case "300" To "499"
                                recvFileInfo(0).ErrMsg = "J通信エラー：X-Clientにて【ドキュメントエラー】が発生しました"
                                recvFileInfo(0).ResultCode = c_RecvErrCode & AllResultCode
                            Case "500" To "999"
                                recvFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【プロセスで処理続行不可能なエラー】が発生しました"
                                recvFileInfo(0).ResultCode = c_RecvErrCode & AllResultCode
                            ' Reached for text that sorts within 010–999 but inside none of the
                            ' inner ranges.
                            Case Else
                                recvFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【想定外エラー】が発生しました"
                                recvFileInfo(0).ResultCode = c_RecvErrCode & AllResultCode
                        End Select
                    Else
                        For intCounter As Integer = 0 To RecvFiles.Length - 1
                            'データID
                            ReDim Preserve recvFileInfo(intCounter)
                            recvFileInfo(intCounter).DataID = IO.Path.GetFileName(RecvFiles(intCounter)).Substring(0, 3)
                            recvFileInfo(intCounter).ResultFlg = False
                            recvFileInfo(intCounter).CommEndTime = New IO.FileInfo(RecvFiles(intCounter)).CreationTime
                            recvFileInfo(intCounter).FilePath = RecvFiles(intCounter)
                            recvFileInfo(intCounter).FileSize = New IO.FileInfo(RecvFiles(intCounter)).Length

                            ' Loads the status files for this entry's DataID into docRtn and
                            ' serverRtn before the checks below use them.
                            getSeverDocumentResult(recvFileInfo(intCounter).DataID)
                            Select Case AllResultCode
                                Case "010"
                                    ' For code 010, the document's own code takes priority: if it
                                    ' is not 010, for example 305, the entry gets "23305" and a
                                    ' document-error message. Only when it is 010 does serverRtn
                                    ' decide, as in the empty-folder case.
                                    If docRtn = "010" Then
                                        If serverRtn = "010" Then
                                            recvFileInfo(intCounter).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー、ドキュメントエラー】が発生しました"
                                            recvFileInfo(intCounter).ResultCode = c_RecvErrCode & AllResultCode
                                        Else
                                            recvFileInfo(intCounter).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー】が発生しました"
                                            recvFileInfo(intCounter).ResultCode = c_RecvErrCode & serverRtn
                                        End If
                                    Else
                                        recvFileInfo(intCounter).ErrMsg = "通信エラー：JX-Clientにて【ドキュメントエラー】が発生しました"
                                        recvFileInfo(intCounter).ResultCode = c_RecvErrCode & docRtn
                                    End If
                                Case "011" To "099"
                                    recvFileInfo(intCounter).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー、ドキュメントエラー】が発生しました"
                                    recvFileInfo(intCounter).ResultCode = c_RecvErrCode & AllResultCode
                                Case "100" To "299"
                                    recvFileInfo(intCounter).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー】が発生しました"
                                    recvFileInfo(intCounter).ResultCode = c_RecvErrCode & AllResultCode
                                Case "300" To "499"
                                    recvFileInfo(intCounter).ErrMsg = "J通信エラー：X-Clientにて【ドキュメントエラー】が発生しました"
                                    recvFileInfo(intCounter).ResultCode = c_RecvErrCode & AllResultCode
                                Case "500" To "999"
                                    recvFileInfo(intCounter).ErrMsg = "通信エラー：JX-Clientにて【プロセスで処理続行不可能なエラー】が発生しました"
                                    recvFileInfo(intCounter).ResultCode = c_RecvErrCode & AllResultCode
                                Case Else
                                    recvFileInfo(intCounter).ErrMsg = "通信エラー：JX-Clientにて【想定外エラー】が発生しました"
                                    recvFileInfo(intCounter).ResultCode = c_RecvErrCode & AllResultCode
                            End Select
                        Next
                    End If
            End Select

            Return recvFileInfo
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 送信情報の取得 
    ''' </summary>
    ''' <returns>送信ファイルの情報配列</returns>
    ''' <remarks></remarks>
    Public Function getSendFileInfo() As JXC_DATA_INFO()
        Dim SendFiles As String()
        Dim sendFileInfo() As JXC_DATA_INFO

        Try
            '送信処理自体は完了しているので0-700まで
            Select Case AllResultCode
                ' Unlike receive, exactly one entry is built, from the first file that
                ' Directory.GetFiles returns in the ok or ng folder; any other files there are not
                ' reported.
                Case "000" To "009"
                    '成功
                    ReDim Preserve sendFileInfo(0)
                    SendFiles = IO.Directory.GetFiles(IO.Path.Combine(strInstallDir, c_SendDataOK))
                    sendFileInfo(0).DataID = IO.Path.GetFileName(SendFiles(0)).Substring(0, 3)
                    sendFileInfo(0).ResultFlg = True
                    sendFileInfo(0).CommEndTime = New IO.FileInfo(SendFiles(0)).CreationTime
                    sendFileInfo(0).FilePath = SendFiles(0)
                    sendFileInfo(0).ErrMsg = ""
                    sendFileInfo(0).ResultCode = c_SendOKCode & AllResultCode
                    sendFileInfo(0).FileSize = New IO.FileInfo(SendFiles(0)).Length

                Case "010" To "999"
                    '失敗
                    ResultFlg = False
                    ReDim Preserve sendFileInfo(0)
                    SendFiles = IO.Directory.GetFiles(IO.Path.Combine(strInstallDir, c_SendDataNG))
                    sendFileInfo(0).DataID = IO.Path.GetFileName(SendFiles(0)).Substring(0, 3)
                    sendFileInfo(0).ResultFlg = False
                    sendFileInfo(0).CommEndTime = New IO.FileInfo(SendFiles(0)).CreationTime
                    sendFileInfo(0).FilePath = SendFiles(0)
                    sendFileInfo(0).FileSize = New IO.FileInfo(SendFiles(0)).Length

                    ' The document and server codes are resolved for the sent file's three-letter
                    ' DataID; the code-010 rules then match the receive per-file case, with prefix
                    ' "25".
                    getSeverDocumentResult(sendFileInfo(0).DataID)
                    Select Case AllResultCode
                        Case "010"
                            If docRtn = "010" Then
                                If serverRtn = "010" Then
                                    sendFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー、ドキュメントエラー】が発生しました"
                                    sendFileInfo(0).ResultCode = c_SendErrCode & AllResultCode
                                Else
                                    sendFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー】が発生しました"
                                    sendFileInfo(0).ResultCode = c_SendErrCode & serverRtn
                                End If
                            Else
                                sendFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【ドキュメントエラー】が発生しました"
                                sendFileInfo(0).ResultCode = c_SendErrCode & docRtn
                            End If
                        Case "011" To "099"
                            sendFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー、ドキュメントエラー】が発生しました"
                            sendFileInfo(0).ResultCode = c_SendErrCode & AllResultCode
                        Case "100" To "299"
                            sendFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【サーバエラー】が発生しました"
                            sendFileInfo(0).ResultCode = c_SendErrCode & AllResultCode
                        Case "300" To "499"
                            sendFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【ドキュメントエラー】が発生しました"
                            sendFileInfo(0).ResultCode = c_SendErrCode & AllResultCode
                        Case "500" To "999"
                            sendFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【プロセスで処理続行不可能なエラー】が発生しました"
                            sendFileInfo(0).ResultCode = c_SendErrCode & AllResultCode
                        Case Else
                            sendFileInfo(0).ErrMsg = "通信エラー：JX-Clientにて【想定外エラー】が発生しました"
                            sendFileInfo(0).ResultCode = c_SendErrCode & AllResultCode
                    End Select
            End Select

            Return sendFileInfo
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 送信前にユーザが選択したファイルを処理対象としてコピーする
    ''' </summary>
    ''' <param name="strDocNo">文書番号</param>
    ''' <remarks></remarks>
    Public Sub SendDataCopySet(ByVal strSendFile As String, ByVal strDocNo As String)
        Dim strSendDocNo As String
        Try
            ' Maps document numbers 01–04 to ASH, ANS, APS or AIV. The staged copy is named
            ' exactly that, with no extension, and those letters become DataID when the results
            ' are read.
            Select Case strDocNo
                Case "01"
                    strSendDocNo = "ASH"
                Case "02"
                    strSendDocNo = "ANS"
                Case "03"
                    strSendDocNo = "APS"
                Case "04"
                    strSendDocNo = "AIV"
                ' Any other number leaves strSendDocNo as Nothing, so Path.Combine throws
                ' ArgumentNullException, which is rethrown to the caller.
                Case Else
            End Select

            ' Overwrites an earlier staged file of the same kind.
            IO.File.Copy(strSendFile, IO.Path.Combine(strInstallDir, IO.Path.Combine(c_SendData, strSendDocNo)), True)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 結果ファイルとデータファイルを削除する
    ''' </summary>
    ''' <param name="ComKind">0:受信・1:送信</param>
    ''' <remarks></remarks>
    Public Sub ResultFileDel(ByVal ComKind As Integer)
        Dim strDataSTPath As String
        Dim strDataPath As String
        Dim strNgDataPath As String
        Dim DelFiles As String()
        Try
            'データステータスフォルダパスの取得
            strDataSTPath = IO.Path.Combine(strInstallDir, c_SendDataSTS)

            ' ComKind must be 0 or 1. Any other value leaves both data paths as Nothing, and
            ' Directory.GetFiles then throws after the status folder has already been emptied.
            Select Case ComKind
                Case 0
                    'データフォルダパスの取得（受信成功）
                    strDataPath = IO.Path.Combine(strInstallDir, c_RecvDataOK)
                    'データNGフォルダパスの取得（受信失敗）
                    strNgDataPath = IO.Path.Combine(strInstallDir, c_RecvDataNG)
                Case 1
                    'データフォルダパスの取得（送信成功）
                    strDataPath = IO.Path.Combine(strInstallDir, c_SendDataOK)
                    'データNGフォルダパスの取得（送信失敗）
                    strNgDataPath = IO.Path.Combine(strInstallDir, c_SendDataNG)
            End Select

            'データステータスファイルの削除（通信結果ファイル \data\sts）
            DelFiles = IO.Directory.GetFiles(strDataSTPath)
            For Counter As Integer = 0 To DelFiles.Length - 1
                IO.File.Delete(DelFiles(Counter))
            Next

            'データファイルの削除（\data\receive\ok、\data\send\ok）
            DelFiles = IO.Directory.GetFiles(strDataPath)
            For Counter As Integer = 0 To DelFiles.Length - 1
                IO.File.Delete(DelFiles(Counter))
            Next

            'データNGファイルの削除（\data\receive\ng、\data\send\ng）
            DelFiles = IO.Directory.GetFiles(strNgDataPath)
            For Counter As Integer = 0 To DelFiles.Length - 1
                IO.File.Delete(DelFiles(Counter))
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 処理結果ファイルからからreturnCodeの値を取得
    ''' </summary>
    ''' <param name="DataID">"ASH"ドキュメント確認要求</param>
    ''' <remarks></remarks>
    Private Function getSeverDocumentResult(ByVal DataID As String) As Boolean
        Dim docSTSFilePath As String
        Dim serverSTSFilePath As String
        Dim strStsFile As String
        Dim sr As IO.StreamReader
        ' hashStatus is local to this call, but docRtn and serverRtn are fields and outlive it.
        Dim hashStatus As New Hashtable
        Dim stsFiles() As String

        Try
            'ファイルの有無及び完全パスの判定
            docSTSFilePath = String.Empty
            serverSTSFilePath = String.Empty

            stsFiles = IO.Directory.GetFiles(IO.Path.Combine(strInstallDir, c_SendDataSTS))
            ' Each status file is classified by name: a name whose first three characters equal
            ' DataID marks the document file, and otherwise a name whose first six characters are
            ' "server" marks the server file. When several files match, the last one in GetFiles
            ' order wins, and status.sts matches neither unless DataID is "sta".
            For intCounter As Integer = 0 To stsFiles.Length - 1
                If IO.Path.GetFileName(stsFiles(intCounter)).Substring(0, 3) = DataID Then
                    docSTSFilePath = stsFiles(intCounter)
                ElseIf IO.Path.GetFileName(stsFiles(intCounter)).Substring(0, 6) = c_Server Then
                    serverSTSFilePath = stsFiles(intCounter)
                End If
            Next

            'ドキュメントステータスファイルの解析
            If docSTSFilePath <> String.Empty Then
                sr = New System.IO.StreamReader(docSTSFilePath, System.Text.Encoding.GetEncoding("shift-JIS"))
                strStsFile = sr.ReadLine
                While IsNothing(strStsFile) <> True
                    If strStsFile.IndexOf("=") > 0 Then
                        hashStatus.Add(strStsFile.Split("=")(0), strStsFile.Split("=")(1))
                    End If
                    strStsFile = sr.ReadLine
                End While

                If hashStatus.Contains(c_returnCode) = True Then
                    docRtn = hashStatus.Item(c_returnCode)
                Else
                    ' A document file without returnCode returns False before the server file is
                    ' read, so serverRtn and docRtn keep their previous values.
                    Return False
                End If
                strStsFile = String.Empty

                sr.Close()
            End If

            'サーバステータスファイルの解析
            If serverSTSFilePath <> String.Empty Then
                sr = New System.IO.StreamReader(serverSTSFilePath, System.Text.Encoding.GetEncoding("shift-JIS"))
                strStsFile = sr.ReadLine
                While IsNothing(strStsFile) <> True
                    ' The server file is scanned line by line instead of through the Hashtable:
                    ' any line containing returnCode sets serverRtn to the text after its first
                    ' '=', and a later matching line overwrites an earlier one.
                    If strStsFile.IndexOf(c_returnCode) >= 0 Then
                        serverRtn = strStsFile.Split("=")(1)
                    End If
                    strStsFile = sr.ReadLine
                End While
            End If

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            Try
                ' Closes the last reader opened; sr is Nothing when neither file matched, and the
                ' resulting Close failure is swallowed.
                sr.Close()
            Catch ex As Exception

            End Try

        End Try
    End Function
End Class
