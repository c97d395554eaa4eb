' Drives an external command-line tool from .NET and turns its results into PRIVANO_DATA_INFO
' records. A send or receive run launches a shell command, polls the work directory for an
' end-marker file, then reads a result XML. The remaining methods run the tool's Java commands for
' status queries, import and export, user control and error recovery. The constructor must run
' first: it fixes the directories and resolves the install directory from the registry, and every
' command path is built from PRIVANO_INSTALL_DIR and the properties file under it. Callers get
' outcomes through the returned array and through the shared fields RecvFileCount and
' PrivanoResultFlg, which each run overwrites.
Imports WeldeVio
Imports WeldeVio.ClsRegistryCtl
Imports WeldeVio.ClsProcessCtl
Imports System.Windows.Forms.Application
Imports System.IO
Imports System.Threading
Imports System.Reflection

''' <summary>
''' All file-based signalling between this class and the tool goes through the work directory passed
''' to the constructor, so two instances given the same directory read and delete each other's
''' marker and result files.
''' </summary>
Public Class clsPrivanoControl

    ''' <summary>
    ''' ACMS通信結果用のデータ構造
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure PRIVANO_DATA_INFO
        ''' <summary>
        ''' ACMS通信のデータID
        ''' </summary>
        ''' <remarks></remarks>
        Public DataID As String
        ''' <summary>
        ''' ACMS通信の実行結果
        ''' </summary>
        ''' <remarks></remarks>
        Public ResultFlg As Boolean
        ''' <summary>
        ''' ACMS通信が終わった日付時間
        ''' </summary>
        ''' <remarks></remarks>
        Public CommEndTime As DateTime
        ''' <summary>
        ''' ACMS通信に利用したファイルのパス
        ''' </summary>
        ''' <remarks></remarks>
        Public FilePath As String
        ''' <summary>
        ''' ファイルパス + ResultCodeのメッセージ
        ''' </summary>
        ''' <remarks></remarks>
        Public ErrMsg As String
        ''' <summary>
        ''' 実行結果のコードが入っている。
        ''' </summary>
        ''' <remarks></remarks>
        Public ResultCode As String

        ''' <summary>
        ''' Set from FileInfo.Length only for an OK result and 0 otherwise; on the send side a
        ''' missing file at FilePath also gives 0.
        ''' </summary>
        Public FileSize As Long

    End Structure

    ''' <summary>
    ''' Relative to the Program Files folder; StartPrivanoSetView joins the two.
    ''' </summary>
    Dim IE_PROGRAM As String = "Internet Explorer\IExplore.exe"

    ''' <summary>
    ''' Created in the constructor and used only for the SET_COUNT value; getPRIVANOInfo declares
    ''' its own local instance with the same name instead of using this one.
    ''' </summary>
    Private cmfReg As ClsRegistryCtl

    ' ACMS起動の終了通知名（これがファイル名）
    Public PrivanoProcEndFile As String
    ''' <summary>
    ''' The run is treated as finished once a file with this name appears in the work directory;
    ''' WaitPrivano polls for it.
    ''' </summary>
    Public Const PRIVANO_PROC_END_FILE_NAME As String = "PRIVANO_PROC"
    ' ACMS起動のレスルトファイル
    Public PrivanoResultFile As String
    ''' <summary>
    ''' Combined with the work directory in the constructor to form PrivanoResultFile, which both
    ''' read methods parse with DataSet.ReadXml.
    ''' </summary>
    Public Const PRIVANO_RESULT_FILE_NAME As String = "PRIVANO_RESULT.xml"

    ' ACMS起動用のバッチファイル
    Private Const c_PRIVANO_COMMAND_BAT As String = "PRIVANO_COMMAND.BAT"

    ''' <summary>
    ''' Registry key and value name read by getRegistSetNo and written by setRegistSetNo.
    ''' </summary>
    Private Const c_REG_PRIVANO As String = "SOFTWARE\FIP\PRIVANO_LITE"
    Private Const c_REG_PRIVANO_SET_COUNT As String = "SET_COUNT"

    ' ACMS処理中に指定回数待つカウンタ
    Private PRIVANO_WAIT_COUNT As Integer = 1000
    ''' <summary>
    ''' Milliseconds between polls for the end marker; PRIVANO_WAIT_COUNT is the number of polls.
    ''' </summary>
    Private PRIVANO_END_CHECK_TIME As Integer = 5000

    ' ACMSのインストール先のディレクトリ
    Public PRIVANO_INSTALL_DIR As String = "C:\ACMSlite"
    ''' <summary>
    ''' Opened by StartPrivanoSetView; as a public field it can be replaced by a caller before that
    ''' call.
    ''' </summary>
    Public PRIVANO_VIEW_URL As String = "http://localhost:8080/acmslite/servlet/lite"

    ''' <summary>
    ''' Registry key and value name holding the install directory, read by getPRIVANOInfo; when that
    ''' value is empty the field default above is kept.
    ''' </summary>
    Private Const c_PRIVANO_REG As String = "SOFTWARE\DAL\PRIVANOLite"
    Private Const c_PRIVANO_REG_INSTALL As String = "InstallDir"
    ''' <summary>
    ''' Every command builder passes this file with -p, as PRIVANO_INSTALL_DIR combined with this
    ''' name.
    ''' </summary>
    Private Const c_PRIVANO_PROPERTY_FILE As String = "acmslite.properties"
    Private strPrivanoPropertyFile As String

    ''' <summary>
    ''' Java command names handed to runPrivanoCommand as its first argument.
    ''' </summary>
    Private Const c_EXPORT_COMMNAD As String = "lite_gym_export"
    Private Const c_IMPORT_COMMAND As String = "lite_gym_import"

    ''' <summary>
    ''' Used with -c inq by getAllStatus and getDownDate, and with -c chg by setStatus.
    ''' </summary>
    Private Const c_STATUS_COMMAND As String = "lite_gymstscmd"
    ''' <summary>
    ''' runReceive appends the gym name to this prefix, and runSend appends the gym name, a space
    ''' and the file path; the whole string goes to Shell.
    ''' </summary>
    Public PRIVANO_COMMAND As String = "load -G "
    Public PRIVANO_TRANS_COMMAND As String = "load -G "

    Private strBinDir As String
    ''' <summary>
    ''' strXmlDir anchors the key store source path in setKeyStore and is handed to the error form
    ''' in CommErrProc.
    ''' </summary>
    Private strXmlDir As String
    ''' <summary>
    ''' Holds the end marker, the result XML and the status file named below.
    ''' </summary>
    Private strWkDir As String

    Private debugMode As Boolean

    ''' <summary>
    ''' Deleted from the work directory at the start of getAllStatus.
    ''' </summary>
    Private Const c_StatusFileName As String = "PRIVANOStatusCheck"
    ''' <summary>
    ''' Its presence in the conf folder next to this assembly's folder decides which of the two Java
    ''' folders runPrivanoCommand uses.
    ''' </summary>
    Private Const c_PRIVANOLiteWin7 As String = "PRIVANOLiteWin7.xml"

    ''' <summary>
    ''' On receive, RecvFileCount is the number of records built, or -1 after a failed status check
    ''' or a missing result file; the send path sets it to 0 on a failed status check and to -1 on a
    ''' missing result file.
    ''' </summary>
    Public RecvFileCount As Integer
    ''' <summary>
    ''' Starts True and is set False by any failed status check, missing result file or error row; a
    ''' receive resets it to True before reading.
    ''' </summary>
    Public PrivanoResultFlg As Boolean = True

    ''' <summary>
    ''' Both derived paths depend only on paraWkDir, so a later change to PRIVANO_INSTALL_DIR does
    ''' not move the marker or result file.
    ''' </summary>
    Public Sub New(ByVal paraBinDir As String, ByVal paraXmlDir As String, _
                    ByVal paraWkDir As String, Optional ByVal paraDebugMode As Boolean = False)
        MyBase.New()

        Try
            debugMode = paraDebugMode
            strBinDir = paraBinDir
            strXmlDir = paraXmlDir
            strWkDir = paraWkDir
            '  ACMS周りで利用するレジストリコントロール
            cmfReg = New ClsRegistryCtl

            ' The return value is ignored. When the registry has no install directory, the default
            ' PRIVANO_INSTALL_DIR above stays in effect.
            getPRIVANOInfo()

            PrivanoProcEndFile = Path.Combine(paraWkDir, PRIVANO_PROC_END_FILE_NAME)
            PrivanoResultFile = Path.Combine(paraWkDir, PRIVANO_RESULT_FILE_NAME)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    '''<summary>
    ''' フェーズ２で追加
    ''' </summary>
    ''' <param name="strPRIVANOGymName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function runReceive(ByVal strPRIVANOGymName As String) As PRIVANO_DATA_INFO()
        ' Runs one receive in this order: status check, delete the stale marker and result file,
        ' launch the command, poll for the marker, parse the XML. Shell is called with Wait True
        ' and timeout -1, so it blocks until the launched process exits. WaitPrivano then still
        ' requires the end marker before the result file is read.
        Try
            If getAllStatus() = False Then
                Me.RecvFileCount = -1
                PrivanoResultFlg = False
                ' The failure is reported in aryInfo(0) with code 13010. Dim aryInfo(1) declares
                ' indexes 0 and 1, so the returned array has two elements and the second keeps
                ' default values.
                Dim aryInfo(1) As PRIVANO_DATA_INFO
                aryInfo(0).ResultCode = "13010"
                aryInfo(0).ErrMsg = "ACMSの処理状態に障害が発生しています" & vbCrLf & "障害復旧を行ってください"
                aryInfo(0).ResultFlg = False
                Return aryInfo
            End If

            ' ACMSの終了ファイルを削除する
            Me.delPrivanoProcEnd()

            ' ACMS結果XMLファイルを削除する
            Me.delPrivanoResultFile()

            ' Because the old marker and result file were deleted just before, a file found after
            ' this call can only come from this run. Example: the gym name GYM1 gives the command
            ' line "load -G GYM1".
            Call Shell(PRIVANO_COMMAND & strPRIVANOGymName, AppWinStyle.Hide, True, -1)

            ' ACMS結果が確定するまで待つ
            Me.WaitPrivano()

            ' ACMS結果ファイルを読み込む
            Return readPrivanoResultXmlForRecv()
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    '''<summary>
    ''' フェーズ２で追加
    ''' </summary>
    ''' <remarks></remarks>
    Public Function runSend(ByVal strPrivanoGymName As String, ByVal strSendFile As String) As PRIVANO_DATA_INFO()
        Try

            If getAllStatus() = False Then
                RecvFileCount = 0
                PrivanoResultFlg = False
                Dim aryInfo(1) As PRIVANO_DATA_INFO
                aryInfo(0).ResultCode = "15010"
                aryInfo(0).ErrMsg = "ACMSの処理状態に障害が発生しています" & vbCrLf & "障害復旧を行ってください"
                aryInfo(0).ResultFlg = False
                Return aryInfo
            End If

            ' ACMSの終了ファイルを削除する
            Me.delPrivanoProcEnd()

            ' ACMS結果XMLファイルを削除する
            Me.delPrivanoResultFile()

            ' strSendFile is appended after one space and is not quoted, so it must not contain
            ' spaces if it is to arrive as one argument.
            Call Shell(PRIVANO_COMMAND & strPrivanoGymName & " " & strSendFile, AppWinStyle.Hide, True, -1)

            ' ACMS結果が確定するまで待つ
            Me.WaitPrivano()

            ' Unlike the receive path, send reads only the first row of the result file.
            Return readPrivanoResultXmlforSend()
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ' ACMS結果が確定するまで待つ
    Public Sub WaitPrivano()

        ' Waits one second, then makes up to 1001 checks with PRIVANO_END_CHECK_TIME between them.
        ' When none finds the marker, it throws instead of returning, so callers never read a
        ' result file without a marker.
        Try

            Call Thread.Sleep(1000)

            ' Runs from 0 to PRIVANO_WAIT_COUNT inclusive, which is 1001 checks. DoEvents keeps the
            ' form responsive while waiting.
            For intLoop As Integer = 0 To PRIVANO_WAIT_COUNT
                ' Because DoEvents processes pending window messages, UI handlers can run inside
                ' this loop, including ones that call into this instance again.
                DoEvents()
                ' Only the marker's existence is checked; its content is never read.
                If File.Exists(PrivanoProcEndFile) = True Then
                    Exit Sub
                Else
                    Call Thread.Sleep(PRIVANO_END_CHECK_TIME)
                End If
            Next
            ' With the defaults the message reports 1000 * (5000 / 1000) = 5000 seconds; the loop
            ' itself can sleep 1001 times 5 seconds plus the first second before reaching this
            ' line.
            Throw New Exception((PRIVANO_WAIT_COUNT * (PRIVANO_END_CHECK_TIME / 1000)).ToString & "秒待ちましたが、ACMS処理が終わりません")

        Catch ex As Exception

            Throw ex

        End Try

    End Sub

    Private Sub delPrivanoProcEnd()
        ' Removing the marker before a run keeps WaitPrivano from returning at once on a marker
        ' left by an earlier run; a delete failure propagates and aborts the run.
        Try
            If File.Exists(PrivanoProcEndFile) = True Then
                Call File.Delete(PrivanoProcEndFile)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' ACMS結果XMLファイルを読み込む
    Public Function readPrivanoResultXmlforSend() As PRIVANO_DATA_INFO()

        ' Builds one record from the row with the earliest PROC_DATE. A missing file gives code
        ' 15911, an OK result gives 14100, and any other result maps PROC_CODE to an error message
        ' and code.
        Try
            Dim dstPrivanoData As New DataSet
            Dim dtbPrivanoData As New DataTable

            ' ACMS実行結果ファイルを読み込む
            If File.Exists(PrivanoResultFile) = False Then
                Dim aryErrInfo(1) As PRIVANO_DATA_INFO
                RecvFileCount = -1
                aryErrInfo(0).ErrMsg = "ACMS通信結果ファイルが存在しません"
                aryErrInfo(0).ResultFlg = False
                aryErrInfo(0).ResultCode = "15911"
                PrivanoResultFlg = False
                Return aryErrInfo
            End If

            ' ReadXml infers the schema from the file, so the columns used below (PROC_DATE,
            ' DATA_FILE_PATH, DATA_ID, PROC_RESULT, PROC_CODE) must be present or the lookups
            ' throw.
            Call dstPrivanoData.ReadXml(PrivanoResultFile)

            ' ACMS結果を日付順に並べる
            Dim rowPrivanoResults() As DataRow = dstPrivanoData.Tables(0).Select("", "PROC_DATE")
            ' Select with an empty filter and sort key PROC_DATE returns all rows in ascending
            ' PROC_DATE order; with an empty table, index 0 does not exist and the next access
            ' throws. CommEndTime below is the local time of parsing, not a value from the file.
            Dim aryInfo(1) As PRIVANO_DATA_INFO

            ' ワークパスに返ってきたファイルパス
            aryInfo(0).FilePath = CType(rowPrivanoResults(0)("DATA_FILE_PATH"), String)

            ' 通信が終わった日付時間
            aryInfo(0).CommEndTime = Now

            Dim exeResult As String
            exeResult = ""

            ' ACMS結果ファイルを取得できたかをセットする。
            aryInfo(0).DataID = CType(rowPrivanoResults(0)("DATA_ID"), String)
            ' A null PROC_RESULT returns with ResultFlg False but PrivanoResultFlg True, and no
            ' ResultCode or ErrMsg is set.
            If IsDBNull(rowPrivanoResults(0)("PROC_RESULT")) = True Then
                ' 取得できなかったとき
                aryInfo(0).ResultFlg = False
                PrivanoResultFlg = True
                Return aryInfo
            End If
            ' PROC_RESULT is upper-cased, so ok, Ok and OK all take the success branch; any other
            ' value falls through to the PROC_CODE mapping.
            exeResult = CType(rowPrivanoResults(0)("PROC_RESULT"), String).ToUpper
            Select Case exeResult
                Case "OK"

                    ' 取得できたとき
                    aryInfo(0).ResultFlg = True
                    ' ファイルサイズをセットする
                    If File.Exists(aryInfo(0).FilePath) Then
                        ' The size is read from the returned file path at parse time, and a
                        ' missing file gives 0 instead of an exception.
                        aryInfo(0).FileSize = New FileInfo(aryInfo(0).FilePath).Length
                    Else
                        aryInfo(0).FileSize = 0
                    End If
                    ' ACMS実行結果コードをセットする
                    aryInfo(0).ResultCode = "14100"
                    Me.PrivanoResultFlg = True
                    Return aryInfo

            End Select

            ' Example: a non-OK PROC_RESULT with PROC_CODE 5010 gives 15952, 5020 gives 15951,
            ' anything else 15999. The row value is an Object, so this comparison is late-bound
            ' against the string.
            If rowPrivanoResults(0)("PROC_CODE") = "5010" Then
                aryInfo(0).ErrMsg = "通信エラー：ACMSliteにて【トランスレートエラー】が発生しました。"
                aryInfo(0).ResultCode = "15952"
            ElseIf rowPrivanoResults(0)("PROC_CODE") = "5020" Then
                aryInfo(0).ErrMsg = "通信エラー：ACMSliteにて【通信エラー】が発生しました"
                aryInfo(0).ResultCode = "15951"
            Else
                aryInfo(0).ErrMsg = "通信エラー：通信・トランスレート想定外エラー"
                aryInfo(0).ResultCode = "15999"
            End If


            ' Every non-OK, non-null result ends here with ResultFlg and PrivanoResultFlg False
            ' and FileSize 0.
            aryInfo(0).ResultFlg = False
            Me.PrivanoResultFlg = False
            aryInfo(0).FileSize = 0

            Return aryInfo

        Catch ex As Exception

            Throw ex

        End Try
    End Function
    ' ACMS結果XMLファイルを読み込む
    Public Function readPrivanoResultXmlForRecv() As PRIVANO_DATA_INFO()

        ' Resets both shared fields, then turns each row whose PROC_CODE is not 0000 into one
        ' record, in PROC_DATE order; rows with 0000 are skipped.
        Try
            Dim dstPrivanoData As New DataSet
            Dim dtbPrivanoData As New DataTable

            Me.RecvFileCount = 0
            Me.PrivanoResultFlg = True

            ' ACMS実行結果ファイルを読み込む
            If File.Exists(PrivanoResultFile) = False Then
                Dim aryErrInfo(1) As PRIVANO_DATA_INFO
                RecvFileCount = -1
                aryErrInfo(0).ErrMsg = "ACMS通信結果ファイルが存在しません"
                aryErrInfo(0).ResultFlg = False
                aryErrInfo(0).ResultCode = "13911"
                Me.PrivanoResultFlg = False
                Return aryErrInfo
            End If

            Call dstPrivanoData.ReadXml(PrivanoResultFile)

            ' ACMS結果を日付順に並べる
            Dim rowPrivanoResults() As DataRow = dstPrivanoData.Tables(0).Select("", "PROC_DATE")

            ' A file holding exactly one row with PROC_CODE 0000 returns Nothing with
            ' RecvFileCount 0, so callers must accept a Nothing result.
            If rowPrivanoResults.Length = 1 Then
                If rowPrivanoResults(0)("PROC_CODE") = "0000" Then
                    Me.RecvFileCount = 0
                    Me.PrivanoResultFlg = True
                    Return Nothing
                End If
            End If

            Dim i As Integer
            Dim aryInfo() As PRIVANO_DATA_INFO
            For i = 0 To rowPrivanoResults.Length - 1
                If rowPrivanoResults(i)("PROC_CODE") = "0000" Then
                    ' 処理成功の時で取得データがない場合
                    Continue For
                End If
                ' RecvFileCount doubles as the write index: it is incremented before ReDim
                ' Preserve, so the n-th counted row lands at n - 1. Example: rows 0000, OK and
                ' 5000 give RecvFileCount 2, with the OK record at aryInfo(0) and the 5000 error
                ' (code 13951) at aryInfo(1).
                RecvFileCount += 1
                ReDim Preserve aryInfo(RecvFileCount - 1)
                ' ワークパスに返ってきたファイルパス
                aryInfo(RecvFileCount - 1).FilePath = CType(rowPrivanoResults(i)("DATA_FILE_PATH"), String)
                ' 通信が終わった日付時間
                aryInfo(RecvFileCount - 1).CommEndTime = Now

                ' ACMS結果ファイルを取得できたかをセットする。
                aryInfo(RecvFileCount - 1).DataID = CType(rowPrivanoResults(i)("DATA_ID"), String)
                ' A null PROC_RESULT records code 13912 but does not clear PrivanoResultFlg.
                If IsDBNull(rowPrivanoResults(i)("PROC_RESULT")) = True Then
                    ' 取得できなかったとき
                    aryInfo(RecvFileCount - 1).ResultFlg = False
                    ' ACMS実行結果コードをセットする
                    aryInfo(RecvFileCount - 1).ResultCode = "13912"
                    Continue For
                End If
                Select Case CType(rowPrivanoResults(i)("PROC_RESULT"), String).ToUpper
                    ' Unlike the send path there is no existence check: FileInfo.Length throws
                    ' when the returned file is missing, and that exception leaves this method.
                    Case "OK"
                        ' 取得できたとき
                        aryInfo(RecvFileCount - 1).ResultFlg = True
                        ' ファイルサイズをセットする
                        aryInfo(RecvFileCount - 1).FileSize = New FileInfo(aryInfo(RecvFileCount - 1).FilePath).Length
                        ' ACMS実行結果コードをセットする
                        aryInfo(RecvFileCount - 1).ResultCode = "12100"

                        Continue For

                End Select

                aryInfo(RecvFileCount - 1).ResultFlg = False
                aryInfo(RecvFileCount - 1).FileSize = 0

                If rowPrivanoResults(i)("PROC_CODE") = "5000" Then
                    aryInfo(RecvFileCount - 1).ErrMsg = "通信エラー：ACMSliteにて【通信エラー】が発生しました。"
                    aryInfo(RecvFileCount - 1).ResultCode = "13951"
                    ' Only for PROC_CODE 5000 is DataID replaced by the literal NOT, overwriting
                    ' the value read from the row.
                    aryInfo(RecvFileCount - 1).DataID = "NOT"
                ElseIf rowPrivanoResults(i)("PROC_CODE") = "5010" Then
                    aryInfo(RecvFileCount - 1).ErrMsg = "通信エラー：ACMSliteにて【トランスレートエラー】が発生しました"
                    aryInfo(RecvFileCount - 1).ResultCode = "13952"
                Else
                    aryInfo(RecvFileCount - 1).ErrMsg = "通信エラー：通信・トランスレート想定外エラー"
                    aryInfo(RecvFileCount - 1).ResultCode = "13999"
                End If

                ' No step in the loop sets the flag back to True, so one error row marks the whole
                ' receive as failed.
                Me.PrivanoResultFlg = False
            Next i

            ' When every row has PROC_CODE 0000, aryInfo is never dimensioned and Nothing is
            ' returned, as in the single-row case above.
            Return aryInfo

        Catch ex As Exception

            Throw ex

        End Try
    End Function


    Private Sub delPrivanoResultFile()
        ' Removing the previous result XML lets the existence check in the read methods report a
        ' run that produced no file, instead of parsing an older one.
        Try
            If File.Exists(PrivanoResultFile) = True Then
                Call File.Delete(PrivanoResultFile)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' ACMS実行後に、上がったファイル番号のレジストリから最新の番号を読み込む
    Public Function getRegistSetNo() As String
        Try
            ' The value sits under the key c_REG_PRIVANO, value name SET_COUNT.
            Dim strSetNo As String = cmfReg.getRegistryValue(c_REG_PRIVANO, c_REG_PRIVANO_SET_COUNT)

            ' The value is returned as a string without parsing, so its format is whatever the
            ' registry holds.
            Return strSetNo
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ' ACMS実行前に、上がったファイル番号のレジストリに最新の番号に置き換えることで、
    ' PRIVANO_LITE強制上書きに対応する
    Public Function setRegistSetNo(ByVal strSetNo As String) As Boolean
        Try
            ' The result of setRegistryValue is returned directly; the value is written as given,
            ' with no check of its form.
            Return cmfReg.setRegistryValue(c_REG_PRIVANO, c_REG_PRIVANO_SET_COUNT, strSetNo)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '''<summary>
    '''ACMSコマンドの呼出しを行う
    ''' </summary>
    ''' <param name="strCmd"></param>
    ''' <param name="strCmdArg"></param>
    ''' <param name="ResultAryLst"></param>
    ''' <param name="paraPadd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function runPrivanoCommand(ByVal strCmd As String, ByVal strCmdArg As String, _
            ByRef ResultAryLst As ArrayList, Optional ByVal paraPadd As Boolean = True) As Integer

        ' Builds a Java classpath and a runtime folder from the install directory and hands the
        ' command name plus arguments to ClsProcessCtl.runJava, returning its result. Callers
        ' treat any nonzero value as failure and read the output lines from ResultAryLst.
        Try

            Dim ClsProc As New ClsProcessCtl
            Dim strLogName As String = "PrivanoBatLog"                 'ログファイル名
            Dim strReadLogAry As New ArrayList                      'ログをArrayListに戻したもの

            ' Each [INS_PATH] is replaced with the install directory, followed directly by "jar\".
            ' A backslash is added when the directory does not end with one. For example,
            ' "C:\ACMSlite\" gives "C:\ACMSlite\jar\lite_cl.jar".
            Dim strCpArg As String = "[INS_PATH];[INS_PATH]jar\lite_cl.jar;[INS_PATH]jar\lite_eg.jar"

            Dim javaPath As String

            ' ACMSliteのWindows７対応
            If File.Exists(Path.Combine(getMypath, "..\conf\" & c_PRIVANOLiteWin7)) = True Then
                javaPath = "java\jdk1.6.0_18\bin"
            Else
                javaPath = "java\jdk1.5.0_11\bin"
            End If
            ' The relative Java folder is joined onto PRIVANO_INSTALL_DIR, so the selected folder
            ' must exist under the install directory.
            javaPath = Path.Combine(PRIVANO_INSTALL_DIR, javaPath)

            ' Trim removes surrounding spaces before trailing backslashes are stripped and one is
            ' added back, so both "C:\Tool" and "C:\Tool\\" become "C:\Tool\".
            strCpArg = strCpArg.Replace("[INS_PATH]", PRIVANO_INSTALL_DIR.Trim.TrimEnd("\"c) & "\")

            ' Most callers start their argument string with spaces, so the joined command can hold
            ' several spaces in a row.
            strCmd = strCmd & " " & strCmdArg
            Return ClsProc.runJava(javaPath, strCpArg, strCmd, ResultAryLst, "", "UTF-8")

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' レジストリからACMS_INFOに値を取り込む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getPRIVANOInfo() As Boolean

        ' Returns False and leaves every field unchanged when the registry value is empty. On
        ' success it overwrites PRIVANO_INSTALL_DIR, which every command builder reads afterwards.
        Try

            Dim cmfReg As New ClsRegistryCtl

            Dim strPRIVANO_INSTALL_DIR As String = cmfReg.getRegistryValue(c_PRIVANO_REG, c_PRIVANO_REG_INSTALL)
            If strPRIVANO_INSTALL_DIR = String.Empty Then
                Return False
            End If
            Me.PRIVANO_INSTALL_DIR = strPRIVANO_INSTALL_DIR
            ' Kept as a full path, but the command builders below join PRIVANO_INSTALL_DIR and the
            ' file name themselves.
            strPrivanoPropertyFile = Path.GetFullPath(Path.Combine(PRIVANO_INSTALL_DIR, c_PRIVANO_PROPERTY_FILE))
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' ACMSへの投げ込みコメント準備
    ''' </summary>
    ''' <param name="strFilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function startImport(ByVal strFilePath As String) As Boolean

        ' Runs the import with -d update, the properties file and -i strFilePath; on a nonzero
        ' result all output lines, each followed by CRLF, go into the exception message. Example:
        ' strFilePath C:\in.xml gives " -d update  -p <install>\<properties> -i C:\in.xml ".
        Try
            Dim strCmd As String
            Dim strResult As String
            Dim ResultAryLst As New ArrayList

            Dim strCmdName As String = c_IMPORT_COMMAND
            Dim strCmdArgOption As String = " -d update "
            Dim strCmdArgProp As String = " -p " & Path.Combine(PRIVANO_INSTALL_DIR, c_PRIVANO_PROPERTY_FILE)
            Dim strCmdArgIn As String = " -i " & strFilePath & " "

            strCmd = strCmdArgOption & strCmdArgProp & strCmdArgIn

            ' コマンドの実行と結果の取得
            If Me.runPrivanoCommand(strCmdName, strCmd, ResultAryLst) <> 0 Then

                ' コマンドの結果組み立て
                For i As Integer = 0 To ResultAryLst.Count - 1
                    strResult &= ResultAryLst(i) & vbCrLf
                Next i

                Throw New Exception("ACMSliteへのインポートコマンドの実行に失敗しました" & vbCrLf & strResult)
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' ACMSからコメントを取り込む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function startExport(ByVal strOutFile As String) As Boolean

        ' The old output file is deleted first, so after a successful call any file at strOutFile
        ' was written by this export, and after a failed one no earlier file remains.
        Try
            Dim strCmd As String
            Dim strResult As String

            If File.Exists(strOutFile) = True Then
                Call File.Delete(strOutFile)
            End If

            Dim ResultAryLst As New ArrayList

            Dim strCmdName As String = c_EXPORT_COMMNAD
            Dim strCmdArgOption As String = ""
            Dim strCmdArgProp As String = " -p " & Path.Combine(PRIVANO_INSTALL_DIR, c_PRIVANO_PROPERTY_FILE)
            Dim strCmdArgOut As String = " -o " & strOutFile & " "

            strCmd = strCmdArgOption & strCmdArgProp & strCmdArgOut

            ' コマンドの実行と結果の取得
            If Me.runPrivanoCommand(strCmdName, strCmd, ResultAryLst) <> 0 Then

                ' コマンドの結果組み立て
                For i As Integer = 0 To ResultAryLst.Count - 1
                    strResult &= ResultAryLst(i) & vbCrLf
                Next i

                Throw New Exception("ACMSliteへのエクスポートコマンドの実行に失敗しました" & vbCrLf & strResult)
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function getAllStatus() As Boolean

        ' Returns True only when the first output line contains 該当する, the same text getDownDate
        ' treats as an empty result. Any other first line gives False, which makes runReceive and
        ' runSend return a failure record. With zero output lines, the index access below throws.
        Try
            Dim strCmd As String
            Dim strResult As String
            Dim ResultFilePath As String = Path.Combine(strWkDir, c_StatusFileName)

            ' 古いファイルを消しておく必要がある。
            If File.Exists(ResultFilePath) Then
                File.Delete(ResultFilePath)
            End If

            Dim ResultAryLst As New ArrayList

            Dim strCmdName As String = c_STATUS_COMMAND
            Dim strCmdArgOption As String = " -c inq "
            Dim strCmdArgProp As String = " -p " & Path.Combine(PRIVANO_INSTALL_DIR, c_PRIVANO_PROPERTY_FILE)
            ' getDownDate issues the same -a down query with the same start time, only with the
            ' options in another order.
            Dim strCmdArgOut As String = " -s ""2000-01-01 00:00:00.000"" -a down "

            strCmd = strCmdArgOption & strCmdArgProp & strCmdArgOut

            ' コマンドの実行と結果の取得
            If Me.runPrivanoCommand(strCmdName, strCmd, ResultAryLst) <> 0 Then

                ' コマンドの結果組み立て
                For i As Integer = 0 To ResultAryLst.Count - 1
                    strResult &= ResultAryLst(i) & vbCrLf
                Next i

                Throw New Exception("ACMSliteへの状況照会コマンドの実行に失敗しました" & vbCrLf & strResult)
            End If

            If CType(ResultAryLst(0), String).IndexOf("該当する") >= 0 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Public Function UserStop(ByVal strUserName As String) As Boolean
        ' Issues usrcmd with -u and -c stop for the named user; a nonzero result turns the output
        ' into the exception text.
        Try
            Dim ResultAryLst As New ArrayList

            Dim strCmdName As String = "usrcmd"
            Dim strCmdArgOption As String = " -u " & strUserName & " -c stop"

            If Me.runPrivanoCommand(strCmdName, strCmdArgOption, ResultAryLst) <> 0 Then
                ' コマンドの結果組み立て
                Dim strResult As String
                For i As Integer = 0 To ResultAryLst.Count - 1
                    strResult &= ResultAryLst(i) & vbCrLf
                Next i

                Throw New Exception("ACMSliteへのユーザ停止コマンドの実行に失敗しました" & vbCrLf & strResult)
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function UserInfoExport(ByVal strUserName As String, ByVal strFile As String) As Boolean
        ' usimnt with -c inq writes to the file given by -o. Unlike the status commands, no -p
        ' properties argument is passed.
        Try
            Dim ResultAryLst As New ArrayList

            Dim strCmdName As String = "usimnt"
            Dim strCmdArgOption As String = " -u " & strUserName & " -c inq -o " & strFile

            If Me.runPrivanoCommand(strCmdName, strCmdArgOption, ResultAryLst) <> 0 Then
                ' コマンドの結果組み立て
                Dim strResult As String
                For i As Integer = 0 To ResultAryLst.Count - 1
                    strResult &= ResultAryLst(i) & vbCrLf
                Next i

                Throw New Exception("ACMSliteへのユーザエクスポートコマンドの実行に失敗しました" & vbCrLf & strResult)
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function UserStart(ByVal strUserName As String) As Boolean
        ' The same usrcmd call as UserStop, with -c start instead of -c stop.
        Try
            Dim ResultAryLst As New ArrayList

            Dim strCmdName As String = "usrcmd"
            Dim strCmdArgOption As String = " -u " & strUserName & " -c start"

            If Me.runPrivanoCommand(strCmdName, strCmdArgOption, ResultAryLst) <> 0 Then
                ' コマンドの結果組み立て
                Dim strResult As String
                For i As Integer = 0 To ResultAryLst.Count - 1
                    strResult &= ResultAryLst(i) & vbCrLf
                Next i

                Throw New Exception("ACMSliteへのユーザ開始コマンドの実行に失敗しました" & vbCrLf & strResult)
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function UserInfoUpdate(ByVal strUserName As String, ByVal strFile As String) As Boolean
        ' Passes strFile with -m to usimnt -c chg; the command line built here contains no -u
        ' option.
        Try
            Dim ResultAryLst As New ArrayList

            Dim strCmdName As String = "usimnt"
            Dim strCmdArgOption As String = " -c chg -m " & strFile

            If Me.runPrivanoCommand(strCmdName, strCmdArgOption, ResultAryLst) <> 0 Then
                ' コマンドの結果組み立て
                Dim strResult As String
                For i As Integer = 0 To ResultAryLst.Count - 1
                    strResult &= ResultAryLst(i) & vbCrLf
                Next i

                Throw New Exception("ACMSliteへのユーザupdateコマンドの実行に失敗しました" & vbCrLf & strResult)
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub StartPrivanoSetView()
        ' Process.Start returns once the program is launched and does not wait for it; a missing
        ' executable raises an exception that is rethrown.
        Try
            Dim strIE_PROGROM As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), IE_PROGRAM)
            Call Process.Start(strIE_PROGROM, PRIVANO_VIEW_URL)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub setKeyStore()

        ' Copies the key store from a PRIVANO\KeyStore folder beside strXmlDir into the install
        ' directory, but only when the destination is missing or its length differs; equal lengths
        ' count as already copied. The service is stopped before the copy and restarted in
        ' Finally, so a failed copy still restarts it. Each Shell call waits for net.exe to exit,
        ' and a missing source file throws from Length or from Copy.
        Try

            Dim SrcPath As String = Path.Combine(strXmlDir, "..\PRIVANO\KeyStore\keystore")
            Dim DestPath As String = Path.Combine(PRIVANO_INSTALL_DIR, "keystore")
            Dim srcKeyStore As New FileInfo(SrcPath)
            Dim destKeyStore As New FileInfo(DestPath)

            If File.Exists(DestPath) = True Then
                If srcKeyStore.Length = destKeyStore.Length Then
                    Exit Sub
                End If
            End If

            Call Shell("net.exe stop PRIVANOLite", AppWinStyle.Hide, True, -1)
            Try
                Call System.IO.File.Copy(SrcPath, DestPath, True)
            Finally
                Call Shell("net.exe start PRIVANOLite", AppWinStyle.Hide, True, -1)
            End Try


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub CommErrProc()
        ' Recovery runs in a fixed order: take the first field of the first status line, fetch
        ' abnormal log lines from that point, pass them to a form shown modally, then run the
        ' status change. setStatus runs after the dialog closes, whatever happened in it.
        Try
            ' 抽出機能のコマンド
            Dim strDate As String = getDownDate()
            Dim ResultAryLst As ArrayList = getLog(strDate)

            ' 通信エラーの管理機能
            Dim frmPrivanoErrProc As New frmPrivanoErrResult(strXmlDir, ResultAryLst)
            Dim updateCount As Integer
            Call frmPrivanoErrProc.ShowDialog()
            frmPrivanoErrProc.Dispose()
            frmPrivanoErrProc = Nothing

            updateCount = setStatus()

            ' updateCount is setStatus's output line count minus one, so a single output line
            ' gives 0 and raises this exception.
            If updateCount <= 0 Then
                Throw New Exception("障害更新に失敗した可能性があります。" & vbCrLf & _
                                    "障害更新件数が" & updateCount & "でした")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Function getDownDate() As String
        ' Zero output lines or a first line containing 該当する both throw, so a value is returned
        ' only when the query lists something. The value is the text before the first comma of the
        ' first line, and CommErrProc passes it to getLog as -s. Example: a first line "A,B,C"
        ' returns "A".
        Try
            Dim strCmd As String
            Dim ResultAryLst As New ArrayList

            Dim strCmdName As String = c_STATUS_COMMAND
            Dim strCmdArgOption As String = " -c inq "
            Dim strCmdArgProp As String = " -p " & Path.Combine(PRIVANO_INSTALL_DIR, c_PRIVANO_PROPERTY_FILE)
            Dim strCmdArgOut As String = " -a down -s ""2000-01-01 00:00:00.000"" "

            strCmd = strCmdArgOption & strCmdArgProp & strCmdArgOut

            ' コマンドの実行と結果の取得
            If Me.runPrivanoCommand(strCmdName, strCmd, ResultAryLst) <> 0 Then

                ' コマンドの結果組み立て
                Dim strResult As String
                For i As Integer = 0 To ResultAryLst.Count - 1
                    strResult &= ResultAryLst(i) & vbCrLf
                Next i

                Throw New Exception("ACMSliteへの状況照会コマンドの実行に失敗しました" & vbCrLf & strResult)
            End If

            If ResultAryLst.Count = 0 Then
                Throw New Exception("ACMSliteへの状況照会コマンドの実行に失敗しました" & vbCrLf & "標準出力結果が０行でした")
            ElseIf CType(ResultAryLst(0), String).IndexOf("該当する") >= 0 Then
                Throw New Exception("ACMSliteへの状況照会コマンドの実行に失敗しました" & vbCrLf & "コマンド結果が０行でした")
            End If

            Dim strResult2 As String = CType(ResultAryLst(0), String).Split(","c)(0)

            Return strResult2
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function getLog(ByVal strDate As String) As ArrayList
        ' Passes strDate in quotes as -s, together with -k abnormal. An empty output or a first
        ' line containing 該当データ throws; otherwise every line is returned unchanged.
        Try
            Dim strCmd As String
            Dim ResultAryLst As New ArrayList

            Dim strCmdName As String = "lite_logcmd"
            Dim strCmdArgOption As String = " -s """ & strDate & """ "
            Dim strCmdArgProp As String = " -p " & Path.Combine(PRIVANO_INSTALL_DIR, c_PRIVANO_PROPERTY_FILE)
            Dim strCmdArgOut As String = " -k abnormal"

            strCmd = strCmdArgOption & strCmdArgProp & strCmdArgOut

            ' コマンドの実行と結果の取得
            If Me.runPrivanoCommand(strCmdName, strCmd, ResultAryLst) <> 0 Then

                ' コマンドの結果組み立て
                Dim strResult As String
                For i As Integer = 0 To ResultAryLst.Count - 1
                    strResult &= ResultAryLst(i) & vbCrLf
                Next i

                Throw New Exception("ACMSliteへのログ抽出コマンドの実行に失敗しました" & vbCrLf & strResult)
            End If

            If ResultAryLst.Count = 0 Then
                Throw New Exception("ACMSliteへのログ抽出コマンドの実行に失敗しました" & vbCrLf & "標準出力結果が０行でした")
            ElseIf CType(ResultAryLst(0), String).IndexOf("該当データ") >= 0 Then
                Throw New Exception("ACMSliteへのログ抽出コマンドの実行に失敗しました" & vbCrLf & "コマンド結果が０行でした")
            End If

            Return ResultAryLst
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function setStatus() As Integer
        ' Runs the status change with -a uncmp, -d yes and -b cancel from the fixed start time.
        ' Example: three output lines give a return of 2, since the count excludes the first line.
        Try
            Dim strCmd As String
            Dim ResultAryLst As New ArrayList

            Dim strCmdName As String = c_STATUS_COMMAND
            Dim strCmdArgOption As String = " -c chg "
            Dim strCmdArgProp As String = " -p " & Path.Combine(PRIVANO_INSTALL_DIR, c_PRIVANO_PROPERTY_FILE)
            Dim strCmdArgOut As String = " -s ""2000-01-01 00:00:00.000"" -a uncmp -d yes -b cancel "

            strCmd = strCmdArgOption & strCmdArgProp & strCmdArgOut

            ' コマンドの実行と結果の取得
            If Me.runPrivanoCommand(strCmdName, strCmd, ResultAryLst) <> 0 Then

                ' コマンドの結果組み立て
                Dim strResult As String
                For i As Integer = 0 To ResultAryLst.Count - 1
                    strResult &= ResultAryLst(i) & vbCrLf
                Next i

                Throw New Exception("ACMSliteへのステータス更新コマンドの実行に失敗しました" & vbCrLf & strResult)
            End If

            If ResultAryLst.Count = 0 Then
                Throw New Exception("ACMSliteへのステータス更新コマンドの実行に失敗しました" & vbCrLf & "標準出力結果が０行でした")
            End If

            Return ResultAryLst.Count - 1
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Private Function getMypath() As String

        ' GetCallingAssembly gives the assembly that called getMypath, here this class's own
        ' assembly, and GetParent turns its file location into its folder.
        Dim mypath As String = System.Reflection.Assembly.GetCallingAssembly.Location
        mypath = System.IO.Directory.GetParent(mypath).FullName

        Return mypath

    End Function

End Class
