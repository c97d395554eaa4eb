' Runs the external Z_TCP.EXE program for the current chain and vendor and records the outcome in
' the history log. ZTCPControlProc finds the program folder in the CFZTCP configuration and reads
' the product version of Z_TCP.EXE to pick one of two preparation paths. Both paths then write
' ZKEYIN.DAT, run the program hidden and wait for it, and read a four-character result code from
' STATUS.TXT. Every *.ITB file it handles is renamed back to its base name, and a history record
' is written. The fields strStatus, strSendNo and strFileNo carry values between the private
' steps, so LP_GetTCPLocalInfo must run before LP_CreateZKEYIN for the configured numbers to reach
' the control file.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Diagnostics
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports ITZ99Z = ITZP.ClsITZ99Z
Imports ITZ09E = ITZP.ClsITZ09E
Imports ITZ09F = ITZP.ClsITZ09F

''' <summary>
''' Works on the ClsITZ99Z and ClsITB099 objects it holds, and reads and writes strAppPath,
''' strAppVer, strFilePath and strFileID on the ClsITB099 object.
''' </summary>
Public Class ClsITB021
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITB099 As ClsITB099
    ''' <summary>
    ''' Result code of the current run. It is reset to "9999" at the start of ZTCPControlProc and
    ''' replaced only by LP_GetStatusInfo, so every failure before STATUS.TXT is read is logged as
    ''' "9999".
    ''' </summary>
    Private strStatus As String
    ''' <summary>
    ''' Third line of ZKEYIN.DAT. LP_GetTCPLocalInfo replaces it with CF013_LOCAL_NO padded to three
    ''' digits (7 gives "007"). On the newer-version path it is not reloaded, so it keeps "001" or a
    ''' value set by an earlier call on the same instance.
    ''' </summary>
    Private strSendNo As String = "001"
    ''' <summary>
    ''' Fourth line of ZKEYIN.DAT. LP_GetTCPLocalInfo sets it from CF019_LOCAL_NO padded to two
    ''' digits (5 gives "05"). Format pads but never cuts, so 123 stays "123".
    ''' </summary>
    Private strFileNo As String = "01"

    '***********************************************************************
    '*  Module Name :   ClsITB021                                          *
    '*                                                                     *
    '*  Function    :  1.地方働き用Z_TCP.EXE制御                           *
    '*                                                                     *
    '*  Date/Time   :   2001/01/05                                         *
    '*                                                                     *
    '***********************************************************************
    Public Sub New()
        ' blnHOST is never assigned here, so the ClsITZ99Z constructor receives False.
        Dim blnHOST As Boolean
        ITZ99Z = New ITZP.ClsITZ99Z(blnHOST)
        ITB099 = New ClsITB099
    End Sub
    ''' <summary>
    ''' Keeps the caller's instances rather than creating new ones. The strAppPath and strAppVer
    ''' values written here are then seen by the caller and by ClsITB022.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITB099 As ClsITB099)
        ITZ99Z = paraITZ99Z
        ITB099 = paraITB099
    End Sub
    ''' <summary>
    ''' Returns True only when the whole sequence ran and the code read from STATUS.TXT converts to
    ''' 0. Every other outcome returns False after a history record is written. Each exit path
    ''' except the early local-info failure also renames pending *.ITB files.
    ''' </summary>
    Public Function ZTCPControlProc() As Boolean
        Dim mydtTIME As DateTime = Now, mydtETIME As DateTime
        Dim aryDrTCPINI() As DataRow
        Dim strIni As String
        Dim strProcMode As String
        Dim strReRunMode As String
        Dim clsB022 As ClsITB022

        ' History records use "2" for sending and "1" for anything else. These differ from the
        ' mode codes written into ZKEYIN.DAT.
        If ITB099.strProcMode = "SND" Then
            strProcMode = "2"
        Else
            strProcMode = "1"
        End If
        If ITB099.strReRunMode = "R" Then
            strReRunMode = "1"
        Else
            strReRunMode = "0"
        End If

        ' Set before any step can fail, so the history written at JUMP_ZTCP2FT shows "9999" unless
        ' STATUS.TXT was read.
        strStatus = "9999"

        ' On this jump strAppPath still holds whatever ClsITB099 had before, and the rename
        ' cleanup uses that folder.
        If Not ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFZTCP") Then
            GoTo JUMP_ZTCP2FT
        End If

        ' The filter is built by quoting the chain and vendor codes inside a DataTable.Select
        ' expression. Only the first matching row is used.
        strIni = "CF013_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
        strIni = strIni & "CF013_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"

        aryDrTCPINI = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFZTCP").Select(strIni)
        If aryDrTCPINI.Length = 0 Then
            ' Every GetConfFile is paired with a DropConfData on each exit path once the table is
            ' loaded, including the no-match case.
            ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFZTCP")
            GoTo JUMP_ZTCP2FT
        End If

        ' Stored on the shared ClsITB099 object, because LP_CreateZKEYIN, LP_CallZTCP,
        ' LP_GetStatusInfo and ClsITB022 all build their paths from it.
        ITB099.strAppPath = aryDrTCPINI(0).Item("CF013_APP_PATH")
        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFZTCP")

        If Not Directory.Exists(ITB099.strAppPath) Then
            GoTo JUMP_ZTCP2FT
        End If

        ' The version is read from Z_TCP.EXE inside the configured folder. The folder check above
        ' only confirms that the directory exists.
        Dim fileVersionInfo As _
            FileVersionInfo = FileVersionInfo.GetVersionInfo( _
                ITZ99Z.Combine(ITB099.strAppPath, "Z_TCP.EXE"))

        ITB099.strAppVer = fileVersionInfo.ProductVersion

        ' The leading number of ProductVersion is compared. For example, "4.3.0" gives 4.3 and
        ' takes the older path, and "10.0" gives 10, which takes the newer path. An empty or
        ' non-numeric version gives 0 and takes the older path.
        If Val(ITB099.strAppVer) < 5 Then

            '地方働きが旧Z_TCPの場合は今まで通りの動作をする
            If Not LP_GetTCPLocalInfo() Then
                ' This exit writes history with strStatus still "9999" and returns at once, so it
                ' skips the *.ITB rename done at JUMP_ZTCP2FT.
                mydtETIME = Now
                ITZ99Z.p_ITZ09F.WriteCMHistory(mydtTIME, mydtETIME, ITB099.lngCMHNO, _
                                         "", "", ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                         ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                         strProcMode, strStatus, 0, strReRunMode)
                Return False
            End If
            ' AndAlso stops at the first failure. ZKEYIN.DAT not written means Z_TCP is not
            ' started, and a failed run means no status is read. Control then falls out of the If
            ' to JUMP_ZTCP2FT, which logs "9999".
            If LP_CreateZKEYIN() = True AndAlso _
                LP_CallZTCP() = True AndAlso _
                LP_GetStatusInfo() = True Then
                mydtETIME = Now
                ITZ99Z.p_ITZ09F.WriteCMHistory(mydtTIME, mydtETIME, ITB099.lngCMHNO, _
                                                "", "", ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                                ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                                strProcMode, strStatus, 0, strReRunMode)
                ' Each X.ITB file replaces X. The old X is deleted first because File.Move throws
                ' when the destination exists, and File.Delete does nothing when X is absent.
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL.ITB")) Then
                    File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL"))
                    File.Move(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL"))
                End If
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL.ITB")) Then
                    File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL"))
                    File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL"))
                End If
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB")) Then
                    File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"))
                    File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"))
                End If
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL.ITB")) Then
                    File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL"))
                    File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL"))
                End If
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB")) Then
                    File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"))
                    File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"))
                End If
                ' The four-character code decides the result: "0000" gives 0 and returns True,
                ' while "0012" gives 12 and returns False. History has already been written with
                ' the raw string.
                If CInt(strStatus) = 0 Then
                    Return True
                Else
                    Return False
                End If
            End If

        Else
            ' The newer program needs ClsITB022 to write its control and send/receive files first.
            ' LP_GetTCPLocalInfo is not called on this path.
            clsB022 = New ClsITB022(ITZ99Z, ITB099)
            '地方働きが新Z_TCPの場合は新しい動作をする(ITB022にて実施する)
            If Not clsB022.CreateTCPCtlFile() Then
                GoTo JUMP_ZTCP2FT
            End If
            If Not clsB022.CreateTCPSRFile() Then
                GoTo JUMP_ZTCP2FT
            End If
            ' The same write, run and read-status sequence as the older path, with the same
            ' fall-through to JUMP_ZTCP2FT on failure.
            If LP_CreateZKEYIN() = True AndAlso _
                LP_CallZTCP() = True AndAlso _
                LP_GetStatusInfo() = True Then
                mydtETIME = Now
                ITZ99Z.p_ITZ09F.WriteCMHistory(mydtTIME, mydtETIME, ITB099.lngCMHNO, _
                                                "", "", ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                                ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                                strProcMode, strStatus, 0, strReRunMode)
                ' The same *.ITB to base-name renames as on the older path, done only after a
                ' status was read.
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL.ITB")) Then
                    File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL"))
                    File.Move(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL"))
                End If
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL.ITB")) Then
                    File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL"))
                    File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL"))
                End If
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB")) Then
                    File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"))
                    File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"))
                End If
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL.ITB")) Then
                    File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL"))
                    File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL"))
                End If
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB")) Then
                    File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"))
                    File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"))
                End If
                If CInt(strStatus) = 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If


' Reached on a missing configuration, no matching row, a missing folder, a ClsITB022 failure, or
' any failed step of either sequence. The *.ITB renames run here too, so a failed run still leaves
' the base-name files in place.
JUMP_ZTCP2FT:
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL.ITB")) Then
            File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL"))
            File.Move(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL"))
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL.ITB")) Then
            File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL"))
            File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL"))
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB")) Then
            File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"))
            File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"))
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL.ITB")) Then
            File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL"))
            File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL"))
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB")) Then
            File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"))
            File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"))
        End If

        mydtETIME = Now
        ' strStatus here is "9999" unless LP_GetStatusInfo succeeded, which cannot happen on this
        ' path, so failures are logged as "9999".
        ITZ99Z.p_ITZ09F.WriteCMHistory(mydtTIME, mydtETIME, ITB099.lngCMHNO, _
                                     "", "", ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                     ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                     strProcMode, strStatus, 0, strReRunMode)
        Return False


    End Function
    '***********************************************************************
    '*  Module Name :   LP_CreateZKEYIN                                    *
    '*                                                                     *
    '*  Function    :  1.ZKEYIN.DATファイル作成処理                         *
    '*                                                                     *
    '*  Date/Time   :   2000/12/22                                         *
    '*                                                                     *
    '*  Parameter   :   なし                                                *
    '*  Comment     : 参照：ks1203.ctl/ks0302.ctl/ks0401.ctl               *
    '***********************************************************************
    Private Function LP_CreateZKEYIN() As Boolean
        ' Rebuilds ZKEYIN.DAT in the program folder each time: a fixed first line, the mode code,
        ' strSendNo, strFileNo, fixed lines and a final line of 83 spaces. It returns False only
        ' when the file cannot be opened, and the failure is logged.
        Dim strFilePath As String
        Dim objStreamWriter As StreamWriter

        '出力ファイル名（ファイルオープン）
        strFilePath = ITZ99Z.Combine(ITB099.strAppPath, "ZKEYIN.DAT")

        If System.IO.File.Exists(strFilePath) Then
            System.IO.File.Delete(strFilePath)
        End If

        Try
            ' An open failure is logged and returns False, so ZTCPControlProc does not start
            ' Z_TCP.
            objStreamWriter = New StreamWriter(strFilePath)
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITB021", "LP_CreateZKEYIN", ex.Message)
            Return False
        End Try

        '１行目（とりあえずこれだけ）
        objStreamWriter.WriteLine("TERAN,537661")

        '２行目
        If ITB099.strProcMode = "SND" Then
            ' Mode code for the second line: sending with R gives 4, sending otherwise gives 2,
            ' any other mode with R gives 3, and everything else gives 1.
            If ITB099.strReRunMode = "R" Then
                'イレギュラー再送
                objStreamWriter.WriteLine("4")
            Else
                'イレギュラー送信
                objStreamWriter.WriteLine("2")
            End If
        ElseIf ITB099.strReRunMode = "R" Then
            'イレギュラー再受信
            objStreamWriter.WriteLine("3")
        Else
            'イレギュラー受信
            objStreamWriter.WriteLine("1")
        End If

        '３行目（送信番号）
        objStreamWriter.WriteLine(strSendNo)

        '４行目(ファイル番号)
        objStreamWriter.WriteLine(strFileNo)

        '５行目以降
        objStreamWriter.WriteLine("D")
        objStreamWriter.WriteLine("N")
        objStreamWriter.WriteLine("0")
        objStreamWriter.WriteLine("0")
        objStreamWriter.WriteLine("0")
        objStreamWriter.WriteLine("1")
        objStreamWriter.WriteLine("1")
        objStreamWriter.WriteLine(Space(83))

        ' The writer must be closed here, before LP_CallZTCP starts Z_TCP, which reads this file
        ' from the same folder.
        Call objStreamWriter.Flush()
        Call objStreamWriter.Close()

        Return True
    End Function

    '***********************************************************************
    '*  Module Name :   LP_CallZTCP                                        *
    '*                                                                     *
    '*  Function    :  1.Z_TCP.EXEパッチ処理                               *
    '*                2.Z_TCP.EXE実行処理                                  *
    '*                                                                     *
    '*  Date/Time   :   2000/9/7                                           *
    '*                                                                     *
    '*  Parameter   :   なし                                               *
    '*                                                                     *
    '*  Comment     : GAMEN21に変更 20011030
    '***********************************************************************
    Private Function LP_CallZTCP() As Boolean

        '最新化デッドロック対応 ADD START 2015.09.24
        Dim strOrgPath As String
        ' Prepares and starts Z_TCP, and for the NSK version re-encodes the data file around the
        ' run. A failed encode returns False before or after the run. The exit code of Z_TCP is
        ' not checked; the result comes only from STATUS.TXT.
        Dim strMyPath As String
        Dim lngReturn As Long

        ' For NSK sending of TSYFMT, the outgoing file is re-encoded before Z_TCP sends it. The
        ' mixed And evaluates both operands, while AndAlso skips the file ID test when the first
        ' part is False.
        If ITZ99Z.p_strVersion = "NSK" _
              And ITB099.strProcMode = "SND" _
              AndAlso ITB099.strFileID = "TSYFMT" Then
            ' "+" binds tighter than "&", so the last character is converted and incremented
            ' first. A path ending "A.dt1" gives "dt2" and the temp file "A.dt2". A non-digit
            ' ending such as "A.txt" gives Val 0 and the temp file "A.dt1".
            strMyPath = "dt" & Val(Right$(ITB099.strFilePath, 1)) + 1
            strOrgPath = Path.ChangeExtension(ITB099.strFilePath, strMyPath)
            ' The encoder writes to the temp file. On success the temp file overwrites the
            ' original and is deleted; on failure False is returned before STATUS files are
            ' cleared or Z_TCP runs.
            If Not ITB099.CustomEncodeS(ITZ99Z.p_ITZ09E, ITB099.strFilePath, strOrgPath) Then
                Return False
            Else
                VB.FileSystem.FileCopy(strOrgPath, ITB099.strFilePath)
                VB.FileSystem.Kill(strOrgPath)
            End If
        End If

        '新過払,STATUS ADD 2016/03/22 START

        'ZTCP実行前に古いSTATUSファイルが残っていた場合に削除する。
        'もしファイルが残ったままZTCPを実行してしまうと、
        'ZTCP異常終了時にはファイルは古いものが残ったままとなってしまい
        '本来の実行結果ではとは異なった処理をしてしまうため。

        'なおZTCPを起動するためのポインタのディレクトリ情報を扱う都合上
        'ChDirを使用した処理を行っているが、ChDirにより処理中のカレント
        'ディレクトリが移動するため、本関数内の処理が間違ったディレクトリ
        '情報を参照してしまう為、関数の冒頭で ChDirを行い、関数の終端で
        'カレントディレクトリを戻すこととする。
        Dim strTemp As String
        Dim strAppPath As String
        ' The folder of the assembly that called this method, saved so the current drive and
        ' directory can be restored after Z_TCP exits.
        strTemp = System.Reflection.Assembly.GetCallingAssembly.Location
        strTemp = IO.Path.GetDirectoryName(strTemp)
        strAppPath = ITZ99Z.Combine(ITB099.strAppPath, "Z_TCP.EXE")

        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "STATUS")) Then
            System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "STATUS"))
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "STATUS.TXT")) Then
            System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "STATUS.TXT"))
        End If

        ' A strAppPath with a drive letter changes the drive first: "D:\ZTCP" gives "D:" (a path
        ' without one, as on Mono, has no drive to change). Shell
        ' starts the program with the current directory, so Z_TCP runs in its own folder and reads
        ' ZKEYIN.DAT from there.
        If Mid(ITB099.strAppPath, 2, 1) = ":" Then ChDrive(Left$(ITB099.strAppPath, 2)) 'ドライブ変更
        ChDir(ITB099.strAppPath)                        'ディレクトリ変更

        ' Blocks until Z_TCP exits with no time limit, so a program that never ends stops this
        ' thread here.
        lngReturn = Shell(strAppPath, AppWinStyle.Hide, True)   '終了まで待機

        ' Restores the drive and directory in the same way, so later relative paths resolve as
        ' before the run.
        If Mid(strTemp, 2, 1) = ":" Then ChDrive(Left$(strTemp, 2))           'ドライブ変更
        ChDir(strTemp)                       'ディレクトリ変更

        '新過払,STATUS ADD 2016/03/22 E N D


        If ITZ99Z.p_strVersion = "NSK" _
        And ITB099.strProcMode = "RCV" Then
            Select Case ITB099.strFileID
                Case "TJYFMT"
                    strMyPath = "dt" & Val(Right$(ITB099.strFilePath, 1)) + 1
                    strOrgPath = Path.ChangeExtension(ITB099.strFilePath, strMyPath)
                    ' A failed encode returns False, so ZTCPControlProc never reads STATUS.TXT and
                    ' logs "9999" even though Z_TCP ran.
                    If Not ITB099.CustomEncodeJ(ITZ99Z.p_ITZ09E, ITB099.strFilePath, strOrgPath) Then
                        Return False
                    Else
                        VB.FileSystem.FileCopy(strOrgPath, ITB099.strFilePath)
                        VB.FileSystem.Kill(strOrgPath)
                    End If
                Case "TSYFMT"
                    strMyPath = "dt" & Val(Right$(ITB099.strFilePath, 1)) + 1
                    strOrgPath = Path.ChangeExtension(ITB099.strFilePath, strMyPath)
                    If Not ITB099.CustomEncodeS_IN(ITZ99Z.p_ITZ09E, ITB099.strFilePath, strOrgPath) Then
                        Return False
                    Else
                        VB.FileSystem.FileCopy(strOrgPath, ITB099.strFilePath)
                        VB.FileSystem.Kill(strOrgPath)
                    End If
                Case "TIYFMT"
                    strMyPath = "dt" & Val(Right$(ITB099.strFilePath, 1)) + 1
                    strOrgPath = Path.ChangeExtension(ITB099.strFilePath, strMyPath)
                    If Not ITB099.CustomEncodeK(ITZ99Z.p_ITZ09E, ITB099.strFilePath, strOrgPath) Then
                        Return False
                    Else
                        VB.FileSystem.FileCopy(strOrgPath, ITB099.strFilePath)
                        VB.FileSystem.Kill(strOrgPath)
                    End If
            End Select
        End If


        ' Success here only means the program was started and any encoding passed; the run's own
        ' result is read afterwards by LP_GetStatusInfo.
        Return True

    End Function

    '***********************************************************************
    '*  Module Name :   LP_GetStatusInfo                                   *
    '*                                                                     *
    '*  Function    :  1.Z_TCP処理結果ファイルより結果を取得する           *
    '*                                                                     *
    '*  Date/Time   :   2000/12/27                                         *
    '*                                                                     *
    '*  Parameter   :   なし                                                *
    '*  Comment     :                                                      *
    '***********************************************************************
    Private Function LP_GetStatusInfo() As Boolean
        Dim streRead As StreamReader

        ' STATUS.TXT was deleted before the run, so its absence means the program wrote none. In
        ' that case the run fails with strStatus unchanged.
        If Not File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "STATUS.TXT")) Then
            Return False
        End If
        ' The whole file is read and only its first four characters are kept. "0000" followed by a
        ' line break gives "0000", and a shorter text such as "0" is kept whole.
        streRead = New StreamReader(ITZ99Z.Combine(ITB099.strAppPath, "STATUS.TXT"))
        strStatus = streRead.ReadToEnd
        streRead.Close()

        strStatus = Left$(strStatus, 4)

        Return True
    End Function
    '***********************************************************************
    '*  Module Name :   LP_GetTCPLocalInfo                                 *
    '*                                                                     *
    '*  Function    :  1.Z_TCP用ローカル端末番号を取出す                   *
    '*                                                                     *
    '*  Date/Time   :   2000/11/22                                         *
    '*                                                                     *
    '*  Parameter   :   なし                                                *
    '*  Comment     :                                                      *
    '***********************************************************************
    Private Function LP_GetTCPLocalInfo() As Boolean
        ' Loads the send number and file number for the older program from two configuration
        ' tables. Each table is loaded, filtered on chain and vendor, read from its first row and
        ' dropped again. Any missing table, missing row or non-numeric value returns False, and
        ' the two fields are then left unchanged.
        Dim aryDrTCPS() As DataRow
        Dim aryDrSNDRCV() As DataRow
        Dim strIni As String

        If Not ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFZTCP") Then
            Return False
        End If

        strIni = "CF013_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
        strIni = strIni & "CF013_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"

        aryDrTCPS = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFZTCP").Select(strIni)
        If aryDrTCPS.Length = 0 Then
            ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFZTCP")
            Return False
        End If

        ' The IsNumeric check keeps CLng from failing on text. A numeric value such as "12" then
        ' formats to "012".
        If Not IsNumeric(aryDrTCPS(0).Item("CF013_LOCAL_NO")) Then
            ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFZTCP")
            Return False
        End If

        strSendNo = VB.Format$(CLng(aryDrTCPS(0).Item("CF013_LOCAL_NO")), "000")

        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFZTCP")

        If Not ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFSNDRCV") Then
            Return False
        End If

        strIni = "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
        strIni = strIni & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' AND "
        ' The send/receive flag is "1" for sending and "2" for any other mode. PRT_NO is fixed at
        ' "3", and the file ID comes from the shared ClsITB099 object.
        If ITB099.strProcMode = "SND" Then
            strIni = strIni & "CF019_SR_KBN = '1' AND "
        Else
            strIni = strIni & "CF019_SR_KBN = '2' AND "
        End If
        strIni = strIni & "CF019_PRT_NO = '3' AND "
        strIni = strIni & "CF019_FILE_ID = '" & ITB099.strFileID & "'"

        aryDrSNDRCV = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strIni)
        If aryDrSNDRCV.Length = 0 Then
            ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFSNDRCV")
            Return False
        End If

        If Not IsNumeric(aryDrSNDRCV(0).Item("CF019_LOCAL_NO")) Then
            ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFSNDRCV")
            Return False
        End If

        ' strSendNo is already updated at this point, so a failure in the CFSNDRCV lookup leaves a
        ' new send number with the old file number.
        strFileNo = VB.Format$(CLng(aryDrSNDRCV(0).Item("CF019_LOCAL_NO")), "00")

        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFSNDRCV")

        ' True only after both numbers were loaded and both configuration tables were dropped.
        Return True
    End Function
End Class
