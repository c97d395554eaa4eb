' Runs one receive cycle. It opens a session through clsCommunicationProcMain and receives files
' into commInfo. It then imports or forwards each received file and writes per-file counts, levels
' and messages into commInfo.RESULT for the caller. A recovery XML held in GNxml keeps a per-user
' key that is set when receiving or importing fails and removed only after an empty or fully clean
' run, so the next ReceiveProc call can ask before continuing. A ClsCheckPointXml file records the
' current stage and is deleted whenever ReceiveProc exits. ReceiveCommErrProc works on the
' commProc instance that ReceiveProc leaves behind, and the Galrovik fields gather flags and
' messages across files for CHAIN_MODE 14003.
Imports System.IO
Imports IT2ShareInfo
Imports WeldeVio.clsCenterBusiness
Imports WeldeVio
Imports DranoVel
Imports PrivoLia

Public Class clsProcRecv
    Dim log As IT2logger.clsLogger
    Dim Info As clsShareInfo
    Public commInfo As clsCommunicationInfo
    Dim GNxml As clsGeneralXml
    ''' <summary>
    ''' Name of the recovery XML in Info.DIR_CHAIN_XML, and the key name under the user code that
    ''' marks an unfinished receive.
    ''' </summary>
    Private Const c_RECOV_POINT = "RECOV_POINT.xml"
    Private Const c_RECOV_COMMUNICATION = "RECOV_COMMUNICATION"
    ''' <summary>
    ''' In-process progress display; it is created only when the display marker files select it, and
    ''' it is ended and cleared both after the import loop and in the outer error handler.
    ''' </summary>
    Private ProcDisp As PrivoLia.clsThreadDisplay
    ''' <summary>
    ''' Session object. It is set by ReceiveProc, cleared after a normal receive or a failed
    ''' initComm, and re-created for each PSTN file, so its state depends on how the last
    ''' ReceiveProc call ended.
    ''' </summary>
    Dim commProc As clsCommunicationProcMain


    ''' <summary>
    ''' Marker files in Info.DIR_XML, the RunInOut marker in Info.DIR_WK, and the executable in
    ''' Info.DIR_BIN_NEW; together they choose between no display, an external display process and
    ''' the in-process display.
    ''' </summary>
    Private Const NonDisplayFile = "NonDisplay.xml"
    Private Const NewDisplayFile = "\NewDisplay.xml"
    Private Const RunInOut = "\RunInOut"
    Private Const NewDispExe = "\IT2newDisp.exe"

    ''' <summary>
    ''' Error codes written to the checkpoint XML with the stage name: 1000 for the communication
    ''' stage and 1200 for the storage stage.
    ''' </summary>
    Private Const ERR_CODE_REV As String = "1000"
    Private Const ERR_CODE_INS As String = "1200"
    ''' <summary>
    ''' Filled only when CHAIN_MODE is 14003. The flags keep the highest value reported by any file,
    ''' and the lists get each file's messages appended. ReceiveProc never resets them, so they
    ''' build up across calls on the same instance.
    ''' </summary>
    Public GalrovikMsgFlag As Integer = 0
    Public GalrovikMsgAry As New ArrayList
    Public GalrovikErrMsgAry As New ArrayList
    Public GalrovikInvDelErrFlag As Integer = 0
    '2013.03.28 PSTNコピー先 
    Dim dirPSTNWork As String = String.Empty
    Dim dirPSTNSave As String = String.Empty
    ''' <summary>
    ''' Holds the message and stack trace when ReceiveCommErrProc fails.
    ''' </summary>
    Public CommErrProcErrMsg As String
    ''' <summary>
    ''' commInfo is created here so callers can read it even if ReceiveProc returns before
    ''' communication starts.
    ''' </summary>
    Public Sub New(ByRef paraInfo As clsShareInfo)
        log = New IT2logger.clsLogger
        Info = paraInfo
        commInfo = New clsCommunicationInfo
    End Sub

    ''' <summary>
    ''' Returns 0 when commProc.CommErrProc finishes and -1 on any exception, with the details in
    ''' CommErrProcErrMsg. If commProc is Nothing (before any receive, or after a normal receive
    ''' cleared it), the call throws and -1 is returned.
    ''' </summary>
    Public Function ReceiveCommErrProc() As Integer
        Try
            commProc.CommErrProc()
            Return 0
        Catch ex As Exception
            CommErrProcErrMsg = ex.Message & vbNewLine & ex.StackTrace
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Receives files, imports each one, and fills commInfo.RESULT with per-file counts, levels and
    ''' messages. Returns 9900 when the resume prompt is cancelled, 9999 when communication setup
    ''' fails, 1000 when receiving fails with no files, and -1 on an exception.
    ''' Otherwise returns 1 when nothing was received, 0 on success, 101 on import errors, 201 on
    ''' import warnings and 301 on both.
    ''' </summary>
    Public Function ReceiveProc(Optional ByVal blnResultDisp As Boolean = True) As Integer

        ' Built outside the Try, so a failure here escapes the caller's handling; the Finally
        ' deletes the checkpoint on every exit from the Try, early returns included.
        Dim chkXml As New ClsCheckPointXml(Info.DIR_XML)
        Try
            GNxml = New clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, c_RECOV_POINT))
            Dim ErrMsg As String
            Dim inputErr As Boolean = False
            Dim commErr As Boolean = False
            ' Each flag becomes False when its marker file exists. NonDisplay.xml absent and
            ' NewDisplay.xml absent means the external display is started; NonDisplay.xml absent
            ' and NewDisplay.xml present means the in-process display is used; NonDisplay.xml
            ' present means no display.
            Dim chkFile1 As Boolean = True
            Dim chkFile2 As Boolean = True
            ' DateTime Nothing is DateTime.MinValue; it gets a real value only in PSTN mode, where
            ' it forms part of every saved file name.
            Dim CHAINENDDATE As DateTime = Nothing
            ' Counts how many files with each 5-character name prefix were saved in this run, so
            ' that each saved PSTN file gets its own sequence number.
            Dim pstnCommFileCount As New WeldeVio.IT2EXHashTable
            Dim pstnCommFileName As String
            Dim pstnCommFileNo As Integer
            Dim pstnCommFileNoStr As String
            log.DEBUG("***** 受信処理(受信処理)を開始します *******")

            ' Marks the communication stage before anything is received, so an interrupted run
            ' leaves this stage and code on disk.
            chkXml.writeXml("通信/ANY変換処理", ERR_CODE_REV)
            Try
                GNxml.initWriteXml()
                ' A non-empty key means an earlier run stopped with COMM_ERR or INPUT_ERR. The
                ' user is asked only when blnResultDisp is True; when it is False the run goes on
                ' without a prompt.
                If GNxml.getValue(Info.USER_CODE, c_RECOV_COMMUNICATION) <> String.Empty AndAlso blnResultDisp Then
                    If MsgBox("前回の受信処理にてエラーが発生しています。" & vbCrLf & vbCrLf & _
                              "処理を続行しますか？" & vbCrLf & _
                              "処理を続行する場合OK 処理を終了する場合キャンセル押してください", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "受信処理") = MsgBoxResult.Ok Then
                    Else
                        Return 9900
                    End If
                End If

                'コミニュケーション処理　........ 開始
                commProc = New clsCommunicationProcMain(Info.DIR_CHAIN_XML, Info.CHAIN_CODE, Info.CHAIN_NAME, Info.USER_CODE, Info.USER_NAME, Info.HISTORY_DBCTL_OBJECT)
                ' initComm reports success by leaving R_PROC_ERR_FLG True. False means the session
                ' could not be prepared, and the method stops with 9999 before anything is
                ' received.
                commInfo = commProc.initComm("RCV", "")
                If commInfo.R_PROC_ERR_FLG = False Then
                    commProc = Nothing
                    Return 9999
                End If
                ' Lets pending window messages run between the long communication steps so the UI
                ' keeps responding.
                Windows.Forms.Application.DoEvents()
                commInfo = commProc.RecvCommunication(True)
                ' No files together with a False process flag means the receive failed. COMM_ERR
                ' is saved and written to disk at once so the next run's prompt sees it even if
                ' the program stops here.
                If commInfo.R_FILE_COUNT = 0 Then
                    If commInfo.R_PROC_ERR_FLG = False Then
                        GNxml.setEditValue(Info.USER_CODE, c_RECOV_COMMUNICATION, "COMM_ERR")
                        GNxml.xmlFileMake()
                        Dim endCnst As Integer = Convert.ToInt32(commInfo.R_FILE_COUNT - 1)
                        For commCnt As Integer = 0 To endCnst
                            commInfo.RESULT(commCnt).LEVEL = 9
                        Next

                        Return 1000
                    End If
                End If

                Windows.Forms.Application.DoEvents()
                'コミニュケーション処理　........ 終了

                commProc = Nothing

            Catch ex As Exception
                ' Any exception during session setup or receiving ends the call with -1. The
                ' message goes into commInfo so the caller can show it, and the recovery key is
                ' left as it was.
                commInfo.R_PROC_ERR_MSG = ex.Message & vbNewLine & ex.StackTrace
                Return -1
            End Try

            ' Reaching here with no files means the receive reported no error, so a leftover
            ' recovery key is removed and 1 is returned.
            If commInfo.R_FILE_COUNT = 0 Then
                GNxml.delValue(Info.USER_CODE, c_RECOV_COMMUNICATION)
                GNxml.xmlFileMake()
                Return 1
            End If

            Try
                ' Empties the Backup folder before importing. Successfully handled files are moved
                ' here below, so afterwards it holds only this run's files. A failure is only
                ' logged and does not stop the import.
                Dim files As String() = Directory.GetFiles(System.IO.Path.Combine(Info.DIR_WK, "data\Backup\"))
                For Each f As String In files
                    File.Delete(f)
                Next
            Catch ex As Exception
                log.ERR("バックアップファイル削除失敗" & ex.Message)
            End Try
            ' Replaces the communication-stage checkpoint with the storage stage and code 1200.
            chkXml.deleteXml()
            chkXml.writeXml("iTERAN格納処理", ERR_CODE_INS)

            If System.IO.File.Exists(Info.DIR_XML & NonDisplayFile) Then
                chkFile1 = False
            End If
            If System.IO.File.Exists(Info.DIR_XML & NewDisplayFile) Then
                chkFile2 = False
            End If

            If chkFile1 = True Then
                If chkFile2 = False Then
                    Try
                        'quateRenIN起動(別プロセス)
                        '--------------------------
                        createRunFile(Info.DIR_WK & RunInOut)
                        System.Diagnostics.Process.Start(Info.DIR_BIN_NEW & NewDispExe, "1")

                    Catch ex As Exception
                    End Try
                Else
                    ProcDisp = New PrivoLia.clsThreadDisplay()
                    ProcDisp.DisplayStartProc()
                End If
            End If


            ' In PSTN mode the session end time is captured once, so all files of one run share
            ' the same timestamp part in their saved names, and the prefix counters start empty.
            If Info.CHAIN_MODE = 99901 Then      'PSTN受信かどうかのチェック
                CHAINENDDATE = commInfo.R_PROC_END_DATE
                pstnCommFileCount = New WeldeVio.IT2EXHashTable
            End If
            ' V7 route. Each received file gets a fresh clsV7InputProcMain, so counts and levels
            ' never carry over from one file to the next.
            If Info.CHAIN_BMS_SYSTEM = 7 Then
                Dim endCnst As Integer = Convert.ToInt32(commInfo.R_FILE_COUNT - 1)
                For commCnt As Integer = 0 To endCnst
                    Dim clsInput As New PrivoLia.clsV7InputProcMain(Info)
                    ' ERR_FLG is True for a file that arrived correctly. A False entry is not
                    ' imported; its level is forced to 9 and copied into RESULT after the Select.
                    If commInfo.RESULT(commCnt).ERR_FLG = False Then
                        clsInput.level = 9
                    Else
                        Dim fileFullPath As String = commInfo.RESULT(commCnt).FILE_PATH
                        Select Case commInfo.P_PROTOCOL
                            Case "JX_PRIVANO"
                            Case Else
                        End Select
                        ' Each import is stamped with the session start time rather than the time
                        ' the file was processed.
                        clsInput.insertDate = commInfo.R_PROC_START_DATE
                        'PSTN受信の場合、オリジナルデータを別ディレクトリにコピーする
                        '2013.03.27 暫定的処理 (本番は分けてループを解除)
                        Select Case Info.CHAIN_MODE
                            Case 99901
                                Dim filefullName As String = System.IO.Path.GetFileName(fileFullPath)
                                ' The first five characters of the file name are the key for the
                                ' counter, the replacement-code lookup and the output settings. A
                                ' name shorter than five characters makes Substring throw, which
                                ' is handled by the catch below as a failed file.
                                Dim fileName As String = filefullName.Substring(0, 5)
                                Dim fixFileCount As String = String.Empty
                                Dim fixCount As Integer = 0
                                Dim repText As String = String.Empty
                                Dim fixFileName As String = String.Empty
                                Dim fixFilePath As String = String.Empty
                                Dim fixCharSet As String = String.Empty
                                Dim fixFullLocalFileName As String = String.Empty
                                Dim fixFullRemoteFileName As String = String.Empty
                                Dim blnFixFileCreate As Boolean = False
                                Try
                                    'PSTN受信前処理
                                    '2013.04.01 PSTN debug用(pcにコピー)
                                    commProc = New clsCommunicationProcMain(Info.DIR_CHAIN_XML, Info.CHAIN_CODE, Info.CHAIN_NAME, Info.USER_CODE, Info.USER_NAME, Info.HISTORY_DBCTL_OBJECT)
                                    '2013.04.11 PSTNグループとは独立したルールで定義 グループが使われているか判断する必要があるため

                                    commProc.initPSTNCcommFileInfo()
                                    ' The first file with a prefix gets "00001". Later ones read
                                    ' the stored count, add 1 and pad to five digits: a stored 1
                                    ' becomes 2, giving "00002".
                                    If Not pstnCommFileCount.ContainsKey(fileName) Then
                                        pstnCommFileCount.Add(fileName, 1)
                                        '2013.04.10 ヘッダーを付与してtheiを作成するバージョン
                                        pstnCommFileNoStr = "00001"

                                    Else
                                        pstnCommFileNo = GetIntegerItem(pstnCommFileCount(fileName)) + 1
                                        pstnCommFileCount(fileName) = pstnCommFileNo
                                        pstnCommFileNoStr = GetStringItem(pstnCommFileNo).PadLeft(5, "0"c)
                                    End If

                                    ' Saved name: prefix, 17-digit end time, 5-digit sequence and
                                    ' ".dat". A 5-character prefix gives a name of 5 + 17 + 5 + 4
                                    ' = 31 characters.
                                    pstnCommFileName = fileName & Format(CHAINENDDATE, "yyyyMMddHHmmssfff") & pstnCommFileNoStr & ".dat"
                                    ' Called for every file, so the work directory is emptied each
                                    ' time and holds only the current file's copies.
                                    setPSTNworkDir()
                                    fixFullLocalFileName = System.IO.Path.Combine(dirPSTNWork, filefullName)
                                    File.Copy(fileFullPath, fixFullLocalFileName, True)
                                    ' The converted copy is written next to the work copy as
                                    ' <base>_Fix.dat; later steps read from this file whether it
                                    ' was converted or copied unchanged.
                                    fixFullRemoteFileName = System.IO.Path.Combine(dirPSTNWork, Path.GetFileNameWithoutExtension(filefullName) & "_Fix.dat")
                                    ' getRepText chooses the conversion. Codes 01 to 06 each pick
                                    ' an encoding definition XML from Info.DIR_CHAIN_XML for
                                    ' CustomEncode, and any other code copies the file unchanged.
                                    ' In every case where a code is found, blnFixFileCreate
                                    ' becomes True.
                                    If commProc.getRepText(fileName, repText) Then
                                        Select Case repText
                                            Case "01"   '一般
                                                fixCharSet = Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_IBM_EBCDIC.xml")
                                                commProc.CustomEncode(fixCharSet, fixFullLocalFileName, "CUSTOM", fixFullRemoteFileName, "DEFAULT", fileName)
                                            Case "02"   'カナ
                                                fixCharSet = Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_IBM_EBCDIC_KANA.xml")
                                                commProc.CustomEncode(fixCharSet, fixFullLocalFileName, "CUSTOM", fixFullRemoteFileName, "DEFAULT", fileName)
                                            Case "03"   '日立一般
                                                fixCharSet = Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_HITACHI_EBCDIC.xml")
                                                commProc.CustomEncode(fixCharSet, fixFullLocalFileName, "CUSTOM", fixFullRemoteFileName, "DEFAULT", fileName)
                                            Case "04"   '日立カナ
                                                fixCharSet = Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_HITACHI_EBCDIC_KANA.xml")
                                                commProc.CustomEncode(fixCharSet, fixFullLocalFileName, "CUSTOM", fixFullRemoteFileName, "DEFAULT", fileName)
                                            Case "05"   'NEC一般
                                                fixCharSet = Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_NEC_EBCDIC.xml")
                                                commProc.CustomEncode(fixCharSet, fixFullLocalFileName, "CUSTOM", fixFullRemoteFileName, "DEFAULT", fileName)
                                            Case "06"   'NECカナ
                                                fixCharSet = Path.Combine(Info.DIR_CHAIN_XML, "ENCODE_NEC_EBCDIC_KANA.xml")
                                                commProc.CustomEncode(fixCharSet, fixFullLocalFileName, "CUSTOM", fixFullRemoteFileName, "DEFAULT", fileName)
                                            Case Else   'なし
                                                File.Copy(fixFullLocalFileName, fixFullRemoteFileName, True)
                                        End Select
                                        blnFixFileCreate = True
                                    Else
                                        'repTextが登録されていない場合、オリジナルデータをコピーのみ
                                        File.Copy(fixFullLocalFileName, fixFullRemoteFileName, True)
                                    End If
                                    ' The line-feed and end-of-file handling runs only when no
                                    ' replacement code was found, that is, on the plain copy made
                                    ' above.
                                    If blnFixFileCreate = False Then
                                        commProc.LFCode_Froc(fixFullRemoteFileName, fileName)
                                        commProc.EOF_Proc(fixFullRemoteFileName, fileName)
                                    End If
                                    ' Saved under the sequenced name in the per-user save folder.
                                    ' The received file then goes to Backup, so a file that
                                    ' reaches the history entry has left the receive location.
                                    File.Copy(fixFullRemoteFileName, System.IO.Path.Combine(dirPSTNSave, pstnCommFileName), True)
                                    File.Move(fileFullPath, System.IO.Path.Combine(Info.DIR_WK, "data\Backup\" & System.IO.Path.GetFileName(fileFullPath)))

                                    Info.HISTORY_OBJECT.registInOutHistoryNotDBE(0, 0, System.IO.Path.GetFileName(fileFullPath).Substring(0, 5).ToUpper, 0, fileFullPath, "正常終了：ファイル格納")
                                Catch pstnex2 As Exception
                                    ' Marks the file as failed in both RESULT and clsInput,
                                    ' because the shared code after the Select copies
                                    ' clsInput.level into RESULT; the failure stays at level 9
                                    ' only if both agree.
                                    commInfo.RESULT(commCnt).ERR_FLG = False
                                    commInfo.RESULT(commCnt).LEVEL = 9
                                    clsInput.level = 9
                                    commInfo.RESULT(commCnt).ERR_MESSAGE = "受信処理にて例外エラー発生：" & vbNewLine & pstnex2.Message
                                    '********************
                                    '受信時に例外エラーが起きた時の処理　開始
                                    '********************
                                    Info.HISTORY_OBJECT.registInOutHistoryNotDBE(0, 0, System.IO.Path.GetFileName(fileFullPath).Substring(0, 5).ToUpper, 0, fileFullPath, "異常終了：ファイル格納例外エラー", 9)
                                    ' The three message boxes stop processing until the user
                                    ' closes them, for each failed file.
                                    MsgBox("受信処理にて例外エラーが発生しました" & vbNewLine & pstnex2.Message & vbNewLine & pstnex2.StackTrace, MsgBoxStyle.Critical, "受信時例外エラー")
                                    MsgBox("受信結果画面（通信履歴）／出力ファイルなどで受信ファイル数、及び内容が正しいかご確認ください" & vbNewLine & _
                                           "受信ファイル数などの確認は接続先まで連絡し確認してください" & vbNewLine & _
                                           "確認後、正常にファイル出力できていない、文字コード変換できていないなどの場合はサポートデスクへご連絡ください", MsgBoxStyle.Critical, "受信時例外エラー")
                                    MsgBox("【ご注意】" & vbNewLine & _
                                           "当エラーが表示された場合、必ず受信ファイル数及び内容のご確認をお願いします" & vbNewLine & _
                                           "確認頂けない場合、正常に運用できない可能性があります", MsgBoxStyle.Critical, "受信時例外エラー")
                                    '********************
                                    '受信時に例外エラーが起きた時の処理　終了
                                    '********************
                                End Try

                                'PSTN受信後処理
                                '2013.04.11 ヘッダーをつけたtheiの場合、その後の更新をしない
                                Try
                                    ' This output step runs whether or not the store step above
                                    ' succeeded. It does nothing when no output settings exist for
                                    ' the prefix, and then no history entry is written.
                                    If commProc.getFileOutputSettins(fileName, fixFilePath, fixFileName) Then
                                        Dim targetcopyPath As String = System.IO.Path.Combine(fixFilePath, fixFileName)

                                        ' If the configured name is taken, a number from 1 to
                                        ' 10000 is added before the extension: OUT.txt tries
                                        ' OUT1.txt, then OUT2.txt, and the first free name is
                                        ' used.
                                        If System.IO.File.Exists(targetcopyPath) Then
                                            Dim OutFIleName As String = System.IO.Path.GetFileNameWithoutExtension(fixFileName)
                                            Dim OutExt As String = System.IO.Path.GetExtension(fixFileName)
                                            Dim blnFileExist As Boolean = False
                                            Dim aryCnt As Integer
                                            For aryCnt = 1 To 10000
                                                targetcopyPath = System.IO.Path.Combine(fixFilePath, OutFIleName & aryCnt.ToString & OutExt)
                                                If Not System.IO.File.Exists(targetcopyPath) Then
                                                    blnFileExist = True
                                                    Exit For
                                                End If
                                            Next
                                            If blnFileExist Then
                                                File.Copy(fixFullRemoteFileName, targetcopyPath, True)
                                            Else
                                                ' When all 10000 numbered names exist, the file is
                                                ' marked failed and an exception is thrown. The
                                                ' catch below replaces this ERR_MESSAGE with its own
                                                ' text plus the exception message.
                                                commInfo.RESULT(commCnt).ERR_FLG = False
                                                commInfo.RESULT(commCnt).LEVEL = 9
                                                clsInput.level = 9
                                                commInfo.RESULT(commCnt).ERR_MESSAGE = "ファイル出力処理にて例外エラー発生：" & vbNewLine & "ファイル出力場所に同名のファイルが10000ファイル以上存在します。"
                                                Throw New Exception("ファイル出力場所に同名のファイルが10000ファイル以上存在します。" & vbNewLine & "ファイルを削除または移動後に接続先にて再セット後、受信してください。")
                                            End If
                                        Else
                                            File.Copy(fixFullRemoteFileName, targetcopyPath, True)
                                        End If
                                        Info.HISTORY_OBJECT.registInOutHistoryNotDBE(9, 1, System.IO.Path.GetFileName(fileFullPath).Substring(0, 5).ToUpper, 0, targetcopyPath, "正常終了：ファイル出力")
                                    End If
                                Catch pstnex As Exception
                                    ' Same failure marking as the store step, so the level set
                                    ' after the Select stays 9.
                                    commInfo.RESULT(commCnt).ERR_FLG = False
                                    commInfo.RESULT(commCnt).LEVEL = 9
                                    clsInput.level = 9
                                    commInfo.RESULT(commCnt).ERR_MESSAGE = "ファイル出力処理にて例外エラー発生：" & vbNewLine & pstnex.Message
                                    '********************
                                    '受信時に例外エラーが起きた時の処理　開始
                                    '********************
                                    Info.HISTORY_OBJECT.registInOutHistoryNotDBE(9, 1, System.IO.Path.GetFileName(fileFullPath).Substring(0, 5).ToUpper, 0, fileFullPath, "異常終了：ファイル出力例外エラー", 9)
                                    MsgBox("受信処理にて例外エラーが発生しました" & vbNewLine & pstnex.Message & vbNewLine & pstnex.StackTrace, MsgBoxStyle.Critical, "受信時例外エラー")
                                    MsgBox("受信結果画面（通信履歴）／出力ファイルなどで受信ファイル数、及び内容が正しいかご確認ください" & vbNewLine & _
                                           "受信ファイル数などの確認は接続先まで連絡し確認してください" & vbNewLine & _
                                           "確認後、正常にファイル出力できていない、文字コード変換できていないなどの場合はサポートデスクへご連絡ください", MsgBoxStyle.Critical, "受信時例外エラー")
                                    MsgBox("【ご注意】" & vbNewLine & _
                                           "当エラーが表示された場合、必ず受信ファイル数及び内容のご確認をお願いします" & vbNewLine & _
                                           "確認頂けない場合、正常に運用できない可能性があります", MsgBoxStyle.Critical, "受信時例外エラー")
                                    '********************
                                    '受信時に例外エラーが起きた時の処理　終了
                                    '********************

                                End Try

                                Exit Select
                            Case Else
                                ' Non-PSTN V7 files are sorted by the first three letters of the
                                ' name, ignoring case: PTB goes to the price-tag import, CAM is
                                ' moved without importing, and everything else goes to the general
                                ' online import. A name shorter than three characters throws and
                                ' ends the whole call in the outer handler.
                                If Path.GetFileName(fileFullPath).Substring(0, 3).ToUpper = "PTB" Then
                                    If clsInput.DataInputOnlinePriceTag(fileFullPath) = False Then
                                        ' A failed import sets inputErr, stores at most 255
                                        ' characters of the message, and saves INPUT_ERR at once.
                                        ' The file is not moved, so it stays in the receive
                                        ' location.
                                        inputErr = True
                                        ErrMsg = Mid(clsInput.ErrMsg, 1, 255)
                                        commInfo.RESULT(commCnt).ERR_MESSAGE = ErrMsg
                                        commInfo.RESULT(commCnt).ERR_FLG = False
                                        GNxml.setEditValue(Info.USER_CODE, c_RECOV_COMMUNICATION, "INPUT_ERR")
                                        GNxml.xmlFileMake()
                                    Else
                                        ' An import that succeeded but left a message counts as a
                                        ' warning: commErr is set and the file is still moved to
                                        ' Backup.
                                        If clsInput.ErrMsg <> String.Empty Then
                                            commErr = True
                                            ErrMsg = Mid(clsInput.ErrMsg, 1, 255)
                                            commInfo.RESULT(commCnt).ERR_MESSAGE = ErrMsg
                                            commInfo.RESULT(commCnt).ERR_FLG = False
                                        End If
                                        File.Move(fileFullPath, System.IO.Path.Combine(Info.DIR_WK, "data\Backup\" & System.IO.Path.GetFileName(fileFullPath)))
                                        commInfo.RESULT(commCnt).RECORD_COUNT = clsInput.insertDenCount
                                    End If
                                Else
                                    If Path.GetFileName(fileFullPath).Substring(0, 3).ToUpper = "CAM" Then
                                        commInfo.RESULT(commCnt).ERR_MESSAGE = String.Empty
                                        commInfo.RESULT(commCnt).ERR_FLG = False
                                        commInfo.RESULT(commCnt).RECORD_COUNT = clsInput.insertDenCount
                                        ' CAM files are moved unchanged into DIR_WK\CamtData. The
                                        ' folder is created on first use.
                                        Dim dirpath_ As String = System.IO.Path.Combine(Info.DIR_WK, "CamtData")
                                        Dim bkFile_ As String = String.Empty
                                        If System.IO.Directory.Exists(dirpath_) = False Then
                                            System.IO.Directory.CreateDirectory(dirpath_)
                                        End If

                                        'ファイル名重複のないようチェック
                                        Do
                                            ' The name is the current time to the millisecond. If
                                            ' a file with that name already exists, the loop waits
                                            ' 10 ms and tries again until the name is free.
                                            bkFile_ = IO.Path.Combine(dirpath_, String.Concat(Format(Now, "yyyyMMddHHmmssfff"), ".csv"))
                                            If File.Exists(bkFile_) = False Then
                                                Exit Do
                                            End If
                                            Threading.Thread.Sleep(10)  '重複するまで時間かけてみる
                                        Loop

                                        File.Move(fileFullPath, bkFile_)
                                        Info.HISTORY_OBJECT.registInOutHistoryNotDBE(0, 0, System.IO.Path.GetFileName(fileFullPath).Substring(0, 3).ToUpper, 0, bkFile_, "正常終了：ファイル格納")
                                    Else
                                        ' General import. Failure and warning handling match the
                                        ' PTB branch above.
                                        If clsInput.DataInputOnline(fileFullPath) = False Then
                                            inputErr = True
                                            ErrMsg = Mid(clsInput.ErrMsg, 1, 255)
                                            commInfo.RESULT(commCnt).ERR_MESSAGE = ErrMsg
                                            commInfo.RESULT(commCnt).ERR_FLG = False
                                            GNxml.setEditValue(Info.USER_CODE, c_RECOV_COMMUNICATION, "INPUT_ERR")
                                            GNxml.xmlFileMake()
                                        Else
                                            If clsInput.ErrMsg <> String.Empty Then
                                                commErr = True
                                                ErrMsg = Mid(clsInput.ErrMsg, 1, 255)
                                                commInfo.RESULT(commCnt).ERR_MESSAGE = ErrMsg
                                                commInfo.RESULT(commCnt).ERR_FLG = False
                                            End If
                                            File.Move(fileFullPath, System.IO.Path.Combine(Info.DIR_WK, "data\Backup\" & System.IO.Path.GetFileName(fileFullPath)))
                                            commInfo.RESULT(commCnt).RECORD_COUNT = clsInput.insertDenCount
                                        End If
                                    End If
                                End If
                        End Select
                    End If


                    ' These run for every file, whatever branch handled it. RECORD_COUNT ends up
                    ' as insertCSVCount, replacing any insertDenCount set above, and LEVEL comes
                    ' from clsInput.level.
                    commInfo.RESULT(commCnt).RECORD_COUNT = clsInput.insertCSVCount
                    commInfo.RESULT(commCnt).INPUT_P_COUNT = clsInput.insertParentCount
                    commInfo.RESULT(commCnt).INPUT_C_COUNT = clsInput.insertChildCount
                    commInfo.RESULT(commCnt).UPDATE_P_COUNT = clsInput.updateParentCount
                    commInfo.RESULT(commCnt).UPDATE_C_COUNT = clsInput.updateChildCount
                    commInfo.RESULT(commCnt).LEVEL = clsInput.level
                    commInfo.RESULT(commCnt).RELATION_USER_FLG = clsInput.relationUsedFlg
                    If Info.CHAIN_MODE = 14003 Then
                        ' Keeps the highest flag seen across all files and appends each file's
                        ' message lists to the instance-level lists.
                        If clsInput.GalrovikMsgFlag > GalrovikMsgFlag Then GalrovikMsgFlag = clsInput.GalrovikMsgFlag
                        GalrovikMsgAry.AddRange(clsInput.GalrovikMsgAry)
                        GalrovikErrMsgAry.AddRange(clsInput.GalrovikErrMsgAry)
                        If clsInput.GalrovikInvDelErrFlag > GalrovikInvDelErrFlag Then GalrovikInvDelErrFlag = clsInput.GalrovikInvDelErrFlag
                    End If
                Next
            Else
                Dim endCnst As Integer = Convert.ToInt32(commInfo.R_FILE_COUNT - 1)
                For commCnt As Integer = 0 To endCnst
                    ' Non-V7 route. A fresh clsInputProcMain is built per file from the shared
                    ' database, chain, user and history objects.
                    Dim clsInput As New PrivoLia.clsInputProcMain(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE, Info.DIR_CHAIN_XML, Info.HISTORY_OBJECT)
                    If commInfo.RESULT(commCnt).ERR_FLG = False Then
                        clsInput.level = 9
                        ' Unlike the V7 route, a failed received file here also takes the
                        ' session-level error message.
                        commInfo.RESULT(commCnt).ERR_MESSAGE = commInfo.R_PROC_ERR_MSG
                    Else
                        Dim fileFullPath As String = commInfo.RESULT(commCnt).FILE_PATH
                        Select Case commInfo.P_PROTOCOL
                            Case "JX_PRIVANO"
                            Case Else
                        End Select
                        clsInput.insertDate = commInfo.R_PROC_START_DATE
                        Select Case Info.CHAIN_MODE
                            ' CHAIN_MODE 3 uses the fixed-layout import and also records
                            ' errParentCount as ERROR_C_COUNT, on failure and on warning.
                            Case 3 'レイアウト変換
                                If clsInput.DataInputOnlineForFixedFile(fileFullPath, Info.CHAIN_MODE) = False Then
                                    inputErr = True
                                    ErrMsg = Mid(clsInput.ErrMsg, 1, 255)
                                    commInfo.RESULT(commCnt).ERR_MESSAGE = ErrMsg
                                    commInfo.RESULT(commCnt).ERR_FLG = False
                                    commInfo.RESULT(commCnt).ERROR_C_COUNT = clsInput.errParentCount

                                    GNxml.setEditValue(Info.USER_CODE, c_RECOV_COMMUNICATION, "INPUT_ERR")
                                    GNxml.xmlFileMake()
                                Else
                                    If clsInput.ErrMsg <> String.Empty Then
                                        commErr = True
                                        ErrMsg = Mid(clsInput.ErrMsg, 1, 255)
                                        commInfo.RESULT(commCnt).ERR_MESSAGE = ErrMsg
                                        commInfo.RESULT(commCnt).ERROR_C_COUNT = clsInput.errParentCount
                                        commInfo.RESULT(commCnt).ERR_FLG = False
                                    End If

                                    File.Move(fileFullPath, System.IO.Path.Combine(Info.DIR_WK, "data\Backup\" & System.IO.Path.GetFileName(fileFullPath)))
                                    commInfo.RESULT(commCnt).RECORD_COUNT = clsInput.insertDenCount
                                End If

                            Case Else   'その他
                                ' Other modes use the same PTB check as the V7 route; other names
                                ' go to the general online import.
                                If Path.GetFileName(fileFullPath).Substring(0, 3).ToUpper = "PTB" Then
                                    If clsInput.DataInputOnlinePriceTag(fileFullPath) = False Then
                                        inputErr = True
                                        ErrMsg = Mid(clsInput.ErrMsg, 1, 255)
                                        commInfo.RESULT(commCnt).ERR_MESSAGE = ErrMsg
                                        commInfo.RESULT(commCnt).ERR_FLG = False
                                        GNxml.setEditValue(Info.USER_CODE, c_RECOV_COMMUNICATION, "INPUT_ERR")
                                        GNxml.xmlFileMake()
                                    Else
                                        If clsInput.ErrMsg <> String.Empty Then
                                            commErr = True
                                            ErrMsg = Mid(clsInput.ErrMsg, 1, 255)
                                            commInfo.RESULT(commCnt).ERR_MESSAGE = ErrMsg
                                            commInfo.RESULT(commCnt).ERR_FLG = False
                                        End If

                                        File.Move(fileFullPath, System.IO.Path.Combine(Info.DIR_WK, "data\Backup\" & System.IO.Path.GetFileName(fileFullPath)))
                                        commInfo.RESULT(commCnt).RECORD_COUNT = clsInput.insertDenCount
                                    End If
                                Else
                                    If clsInput.DataInputOnline(fileFullPath) = False Then
                                        inputErr = True
                                        ErrMsg = Mid(clsInput.ErrMsg, 1, 255)
                                        commInfo.RESULT(commCnt).ERR_MESSAGE = ErrMsg
                                        commInfo.RESULT(commCnt).ERR_FLG = False
                                        GNxml.setEditValue(Info.USER_CODE, c_RECOV_COMMUNICATION, "INPUT_ERR")
                                        GNxml.xmlFileMake()
                                    Else
                                        If clsInput.ErrMsg <> String.Empty Then
                                            commErr = True
                                            ErrMsg = Mid(clsInput.ErrMsg, 1, 255)
                                            commInfo.RESULT(commCnt).ERR_MESSAGE = ErrMsg
                                            commInfo.RESULT(commCnt).ERR_FLG = False
                                        End If
                                        File.Move(fileFullPath, System.IO.Path.Combine(Info.DIR_WK, "data\Backup\" & System.IO.Path.GetFileName(fileFullPath)))
                                        commInfo.RESULT(commCnt).RECORD_COUNT = clsInput.insertDenCount
                                    End If
                                End If
                        End Select
                    End If
                    ' As in the V7 route, these run after the branch and decide the final counts
                    ' and level; RECORD_COUNT ends up as insertCSVCount.
                    commInfo.RESULT(commCnt).RECORD_COUNT = clsInput.insertCSVCount
                    commInfo.RESULT(commCnt).INPUT_P_COUNT = clsInput.insertParentCount
                    commInfo.RESULT(commCnt).INPUT_C_COUNT = clsInput.insertChildCount
                    commInfo.RESULT(commCnt).UPDATE_P_COUNT = clsInput.updateParentCount
                    commInfo.RESULT(commCnt).UPDATE_C_COUNT = clsInput.updateChildCount
                    commInfo.RESULT(commCnt).LEVEL = clsInput.level
                    commInfo.RESULT(commCnt).RELATION_USER_FLG = clsInput.relationUsedFlg

                Next
            End If

            Try
                ' Ends whichever display was started, using the same marker-file result as at
                ' startup. Errors are ignored so that display cleanup cannot change the result.
                If chkFile1 = True Then
                    If chkFile2 = False Then
                        File.Delete(Info.DIR_WK & RunInOut)
                    Else
                        ProcDisp.DisplayEndProc()
                        ProcDisp = Nothing
                    End If
                End If
            Catch ex2 As Exception
            End Try

            '取り込んだ受領・返品から売掛データを作成（sysconf CLAIM_CREATE_CTRL で売掛を作るチェーン）
            If Info.CREDITSALE_FLG Then
                ' Builds credit-sale data from what was imported. A failure is only logged and
                ' does not change the return code.
                Dim creditSale As New LorveTo.CreateCreditSaleData(Info)
                If Not creditSale.CreateData() Then log.ERR("売掛データ作成失敗" & creditSale.ERRMSG)
            End If

            ' Failed imports set inputErr and warnings set commErr. Only a run with neither
            ' removes the recovery key, so any 101, 201 or 301 leaves the key as it stood.
            If inputErr And commErr Then
                Return 301
            ElseIf inputErr And Not commErr Then
                Return 101
            ElseIf Not inputErr And commErr Then
                Return 201
            Else
                GNxml.delValue(Info.USER_CODE, c_RECOV_COMMUNICATION)
                GNxml.xmlFileMake()
                Return 0
            End If
        Catch ex As Exception
            Try
                ' Display cleanup comes first and its own errors are ignored, so the error message
                ' boxes can still appear.
                If ProcDisp IsNot Nothing Then
                    ProcDisp.DisplayEndProc()
                    ProcDisp = Nothing
                End If
                File.Delete(Info.DIR_WK & RunInOut)
            Catch ex2 As Exception
            End Try
            MsgBox("予期せぬエラーが発生しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            If Info.CHAIN_MODE = 99901 Then
                MsgBox("受信結果画面（通信履歴）／出力ファイルなどで受信ファイル数、及び内容が正しいかご確認ください" & vbNewLine & _
                                           "受信ファイル数などの確認は接続先まで連絡し確認してください" & vbNewLine & _
                                           "確認後、正常にファイル出力できていない、文字コード変換できていないなどの場合はサポートデスクへご連絡ください", MsgBoxStyle.Critical, "受信時例外エラー")
                MsgBox("【ご注意】" & vbNewLine & _
                       "当エラーが表示された場合、必ず受信ファイル数及び内容のご確認をお願いします" & vbNewLine & _
                       "確認頂けない場合、正常に運用できない可能性があります", MsgBoxStyle.Critical, "受信時例外エラー")
            End If
            Try
                ' Any unexpected failure after receiving is saved as INPUT_ERR, so the next run
                ' asks before continuing. Errors while writing the key are ignored.
                GNxml.setEditValue(Info.USER_CODE, c_RECOV_COMMUNICATION, "INPUT_ERR")
                GNxml.xmlFileMake()
            Catch ex3 As Exception
            End Try
            Return -1
        Finally
            ' Runs on every exit from the Try, including the early returns 9900, 9999, 1000, 1 and
            ' -1, so no checkpoint is left behind by a finished call.
            chkXml.deleteXml()
        End Try

    End Function
    Private Sub createRunFile(ByVal FilePath As String)
        Try
            ' File.Create makes an empty file, or empties an existing one, and the Using closes it
            ' at once. Only its existence matters, and a failure is ignored.
            Using drOutFIle As FileStream = File.Create(FilePath)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    '   2013.03.28 PSTNコピー先 ディレクトリ用Work
    Private Sub setPSTNworkDir()
        Try
            'ワークおよびiTeran用ディレクトリの作成
            dirPSTNWork = System.IO.Path.Combine(Info.DIR_WK, "PSTNWork\receive")
            dirPSTNSave = System.IO.Path.Combine(Info.DIR_CHAIN_XML, "receive")
            If Not System.IO.Directory.Exists(dirPSTNWork) Then
                System.IO.Directory.CreateDirectory(dirPSTNWork)
            Else
                'ディレクトリがあっても、ファイルがあると当然処理結果に影響するので一度削除する
                Dim files As String() = System.IO.Directory.GetFiles(dirPSTNWork, "*")
                For Each fileName As String In files
                    System.IO.File.Delete(fileName)
                Next
            End If
            If Not System.IO.Directory.Exists(dirPSTNSave) Then
                System.IO.Directory.CreateDirectory(dirPSTNSave)
            End If
            '2013.04.08 PSTN対応の関係グループごとで取得するので ユーザーコードでもう1階層追加
            dirPSTNSave = System.IO.Path.Combine(dirPSTNSave, Info.USER_CODE)
            If Not System.IO.Directory.Exists(dirPSTNSave) Then
                System.IO.Directory.CreateDirectory(dirPSTNSave)
            End If
            '------------------------------
        Catch ex As Exception
            ' Any error is passed on to the caller; in ReceiveProc it lands in the per-file catch
            ' and marks that file as failed.
            Throw ex
        End Try
    End Sub


    '----------------------------------------------------------
    '
    '   Object -> String 変換  nullの場合は""を返す
    '
    '----------------------------------------------------------
    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            ' DBNull gives an empty string. Nothing makes ToString throw, which the catch also
            ' turns into an empty string.
            If IsDBNull(obj) Then Return String.Empty
            Return obj.ToString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    '----------------------------------------------------------
    '
    '   Object -> Integer 変換  nullの場合は0
    '
    '----------------------------------------------------------
    Private Function GetIntegerItem(ByVal obj As Object) As Integer

        Try
            Dim out As Integer = 0
            ' DBNull gives 0. Other values go through CStr and Integer.TryParse: a boxed 1 becomes
            ' "1" and then 1, while non-numeric text, Nothing or a failed conversion gives 0.
            If IsDBNull(obj) Then Return 0
            '--- 2014.04.07 -------
            If Integer.TryParse(CStr(obj), out) Then
                Return out
            Else
                '数字でない場合は0を返却
                Return 0
            End If
            '----------------------
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
