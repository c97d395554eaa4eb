' Runs one send or receive exchange through an external client program for the current chain and
' vendor, driven by the CFROS3 and CFSNDRCV settings and an ini-style client definition file.
' ROS3ControlProc runs the steps in order. It finds the client's folder and calls
' LP_GetROS3LocalInfo to collect the twelve command-line arguments and the file names. It then
' stages the outgoing file, runs the client through LP_CallROS3 and reads the client's result code
' from the day's log through LP_GetStatusInfo. The helpers pass data through instance fields and
' the ITB099 object, so they only work in that order. strStatus carries a four-digit code in which
' 2000 means success and 99xx marks a local failure.
Imports System.Text
Imports System.IO
Public Class ClsITB051
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITB099 As ClsITB099
    ''' <summary>
    ''' Stays "9999" until a step sets a specific code; ROS3ControlProc checks for this value to
    ''' tell whether a helper already recorded why it failed.
    ''' </summary>
    Private strStatus As String = "9999"
    ''' <summary>
    ''' Twelve positional arguments (indexes 0 to 11) for the client command line; slot 6 comes from
    ''' CFSNDRCV, the rest from CFROS3, and chkROS3Para joins them in index order.
    ''' </summary>
    Private strExecPara(11) As String
    ''' <summary>
    ''' Name from CFSNDRCV, used with a ".dt0" extension in the work folder and without one in the
    ''' client's exchange folder.
    ''' </summary>
    Private strPCfileName As String
    ''' <summary>
    ''' Client's exchange folder, read from the client definition file by getPCfilePath; outgoing
    ''' files are copied into it and received files out of it.
    ''' </summary>
    Private strRos3ConfPath As String
    Private strSendNo As String = "001"
    Private strFileNo As String = "01"
    Private strRos3AgentExe As String = "RWCLreq.exe"
    ''' <summary>
    ''' Section and key looked up in the client definition file to find strRos3ConfPath.
    ''' </summary>
    Private strROSConfSection As String = "ROS3WEB"
    Private strROSConfKey As String = "ros3_Default.Folder"
    ''' <summary>
    ''' Writes the value into the passed buffer and returns the number of characters copied, 0 when
    ''' the key is missing because the default is empty.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal iniFilename As String) As Integer

    ''' <summary>
    ''' Creates its own helpers, so values this class writes to ITB099 are not seen by any caller.
    ''' </summary>
    Public Sub New()
        ITZ99Z = New ITZP.ClsITZ99Z(Nothing)
        ITB099 = New ClsITB099
    End Sub

    ''' <summary>
    ''' Shares the caller's objects, so strAppPath and strFilePath written to ITB099 during
    ''' ROS3ControlProc are visible to the caller afterwards.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITB099 As ClsITB099)
        ITZ99Z = paraITZ99Z
        ITB099 = paraITB099
    End Sub

    '********************************************************
    '　機能：ROS3制御主処理
    '********************************************************
    Public Function ROS3ControlProc() As Boolean

        Dim drowConfData() As DataRow
        Dim strConfKey As String
        Dim Apppath As String
        Dim strFilePath As String
        Dim dtStartDicomst As DateTime
        Dim dtEndDicomst As DateTime
        Dim strCommMode As String
        Dim strLaunchMode As String

        ' Returns True only when the final status is 2000. History is written only when the run
        ' reaches the end or ErrorProc; configuration, argument and log failures return False
        ' earlier with strStatus set but no history record.
        dtStartDicomst = Now

        ' Mode "2" means sending and "1" receiving; it picks the copy direction below and is
        ' stored in the history.
        If ITB099.strProcMode = "SND" Then
            strCommMode = "2"
        Else
            strCommMode = "1"
        End If

        If ITB099.strReRunMode = "R" Then
            strLaunchMode = "1"
        Else
            strLaunchMode = "0"
        End If

        ' Reads the client folder for this chain and vendor from the ITB05 copy of CFROS3; once
        ' loaded, the table is dropped on both the not-found and the found path.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB05", "CFROS3") Then
            strConfKey = "CF014_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
            strConfKey &= "CF014_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            drowConfData = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFROS3").Select(strConfKey)
            If drowConfData.Length = 0 Then
                ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB05", "CFROS3")
                strStatus = "9902" '設定情報エラー
                Exit Function
            Else
                ITB099.strAppPath = drowConfData(0)("CF014_ROS3APP_PATH")
            End If
        Else
            strStatus = "9901" '設定情報エラー
            Exit Function
        End If
        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB05", "CFROS3")

        ' Later steps change into this folder and read the log from it, so a missing folder stops
        ' here with 9903.
        If Directory.Exists(ITB099.strAppPath) = False Then
            strStatus = "9903"
            Return False
        End If

        '　ROS3の制御情報の取得
        If LP_GetROS3LocalInfo() = False Then
            ' LP_GetROS3LocalInfo leaves strStatus unchanged when the CFSNDRCV lookup fails, so
            ' 9908 covers that case without hiding its specific 9903-9905 codes.
            If strStatus = "9999" Then
                strStatus = "9908"
            End If
            Return False
        End If

        ' strPCfileName starts as Nothing, which VB's = treats as equal to String.Empty, so a name
        ' that was never set is caught too.
        If strPCfileName = String.Empty Then
            strStatus = "9909"
            Return False
        End If

        'PC格納ファイルパス
        If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drowConfData) Then
            Apppath = drowConfData(0)("VALUE")
        End If

        ITB099.strFilePath = ITZ99Z.Combine(Apppath, strPCfileName & ".dt0")

        '　送信ファイルをROS3の格納フォルダへ複写
        If strCommMode = "2" Then

            ' Sending needs the work file. An existing copy in the client folder is deleted first
            ' because File.Copy without overwrite throws when the target exists.
            If File.Exists(ITB099.strFilePath) Then
                Try
                    If File.Exists(ITZ99Z.Combine(strRos3ConfPath, strPCfileName)) Then
                        File.Delete(ITZ99Z.Combine(strRos3ConfPath, strPCfileName))
                    End If
                    File.Copy(ITB099.strFilePath, ITZ99Z.Combine(strRos3ConfPath, strPCfileName))
                Catch ex As Exception
                    strStatus = "9921"
                    GoTo ErrorProc
                End Try
            Else
                strStatus = "9920"
                GoTo ErrorProc
            End If
        End If

        ' ROS3の起動
        If LP_CallROS3() = False Then
            ' Only an empty argument stops here (status 9910), returning False without a history
            ' record.
            Exit Function
        End If


        '　ROS3戻り情報を取得
        If LP_GetStatusInfo() = False Then
            ' A missing log or one without a result code leaves 9911 and no history record.
            Exit Function
        End If

        ' On a successful receive, the client's downloaded file replaces the work-folder copy after
        ' the client has finished.
        If strCommMode = "1" AndAlso strStatus = "2000" Then

            Try
                ' Same delete-then-copy order as for sending, in the opposite direction.
                If File.Exists(ITB099.strFilePath) Then
                    File.Delete(ITB099.strFilePath)
                End If
                File.Copy(ITZ99Z.Combine(strRos3ConfPath, strPCfileName), ITB099.strFilePath)
            Catch ex As Exception
                strStatus = "9912"
                GoTo ErrorProc
            End Try
        End If

        dtEndDicomst = Now

        ' ＣＭ履歴ファイル更新処理
        ITZ99Z.p_ITZ09F.WriteCMHistory(dtStartDicomst, dtEndDicomst, ITB099.lngCMHNO, String.Empty, String.Empty, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, strCommMode, strStatus, 0, strLaunchMode)

        ' Any non-zero client code gives False even though it is recorded as its own status, e.g.
        ' 2011.
        If CInt(strStatus) = 2000 Then
            Return True
        Else
            Return False
        End If

' Reached only from the file-copy failures (9920, 9921, 9912); records history with that status
' and returns False.
ErrorProc:
        dtEndDicomst = Now

        ' ＣＭ履歴ファイル更新処理
        ITZ99Z.p_ITZ09F.WriteCMHistory(dtStartDicomst, dtEndDicomst, ITB099.lngCMHNO, String.Empty, String.Empty, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, strCommMode, strStatus, 0, strLaunchMode)

        Return False

    End Function

    '********************************************************
    '　機能：ROS3を起動する
    '********************************************************
    Private Function LP_CallROS3() As Boolean

        Dim strRos3Para As String = chkROS3Para()

        If strRos3Para = String.Empty Then
            strStatus = "9910"
            Return False
        End If

        Dim strTUPLDir As String

        ' Keeps the calling assembly's folder so the current directory can be restored once the
        ' client exits.
        strTUPLDir = Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly.Location)

        Dim strHTTPAgent As String = ITZ99Z.Combine(ITB099.strAppPath, strRos3AgentExe)

        ' For a drive-letter path such as "D:\..." the drive is switched first, because ChDir
        ' alone does not change the current drive.
        If Mid(ITB099.strAppPath, 2, 1) = ":" Then ChDrive(Left(ITB099.strAppPath, 2))
        ChDir(ITB099.strAppPath)

        ' The argument string already starts with a space, so this yields the executable followed
        ' by space-separated arguments. Wait=True blocks until the client exits, so its log is
        ' complete when read.
        Call Shell(strHTTPAgent + strRos3Para, AppWinStyle.Hide, True)

        ' Restores drive and directory so relative paths resolve as before the call.
        If Mid(strTUPLDir, 2, 1) = ":" Then ChDrive(Left(strTUPLDir, 2))
        ChDir(strTUPLDir)

        Return True

    End Function

    '********************************************************
    '　機能：ROS3戻り情報を取得
    '********************************************************
    Private Function LP_GetStatusInfo() As Boolean

        Dim strLogDay As String
        Dim strLogFilePath As String
        Dim strStr As String
        Dim strMsg As String
        Dim i As Integer

        ' The client keeps one log per day of month, e.g. on the 7th "RWCLreqLOG07.txt" in its own
        ' folder.
        strLogDay = Format(DateAndTime.Day(Now), "00")
        strLogFilePath = ITZ99Z.Combine(ITB099.strAppPath, "RWCLreqLOG" & strLogDay & ".txt")

        If File.Exists(strLogFilePath) = False Then
            strStatus = "9911"
            Return False
        End If

        Dim srReader As New System.IO.StreamReader(strLogFilePath, System.Text.Encoding.ASCII)

        ' Only the last line is kept; it holds the result of the run just finished.
        Do While srReader.Peek() > -1
            strStr = srReader.ReadLine()
        Loop

        srReader.Close()

        ' An empty log, or a last line with no "(code)", gives no result, as a missing log does.
        If Not strStr Like "*(*)*" Then
            strStatus = "9911"
            Return False
        End If

        ' IndexOf is zero-based and Mid one-based, so +2 starts just after "(". E.g. "end
        ' (-2011)": "(" is at index 4, Mid from 6 gives "-2011)", and the next line keeps "-2011".
        strMsg = Mid(strStr, strStr.IndexOf("(") + 2)
        strMsg = Mid(strMsg, 1, strMsg.IndexOf(")"))

        ' The sign is dropped, so -2011 and 2011 both give status 2011.
        If Left(strMsg, 1) = "-" Then
            strMsg = Mid(strMsg, 2)
        End If

        ' The client's code 0 is a success (status 2000); any other is the status, e.g. -2011 (nothing to
        ' receive) gives 2011.
        i = CInt(strMsg)
        strStatus = If(i = 0, "2000", Format(i, "0000"))

        Return True

    End Function
    '********************************************************
    '　機能：ROS3ハウスの制御情報を取得
    '********************************************************
    Private Function LP_GetROS3LocalInfo() As Boolean

        Dim drowConfData() As DataRow
        Dim strConfKey As String
        Dim strConfigPath As String

        ' Uses the ITB04 copy of CFROS3, not the ITB05 copy ROS3ControlProc reads, with the same
        ' chain and vendor filter.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB04", "CFROS3") Then
            strConfKey = "CF014_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
            strConfKey &= "CF014_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            drowConfData = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFROS3").Select(strConfKey)
            If drowConfData.Length = 0 Then
                ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB04", "CFROS3")
                strStatus = "9904" '設定情報エラー
                Return False
            End If
        Else
            strStatus = "9903" '設定情報エラー
            Return False
        End If

        ' Path of the client definition file, from which getPCfilePath takes the exchange folder.
        strConfigPath = drowConfData(0)("CF014_ROS3_TEIGI")

        If getPCfilePath(strConfigPath) = False Then
            ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB04", "CFROS3")
            strStatus = "9905" '設定情報エラー
            Return False
        End If

        ' Positions matter because chkROS3Para joins the slots in index order. Slot 6 stays empty
        ' until the CFSNDRCV lookup below succeeds.
        strExecPara(0) = drowConfData(0)("CF014_AGENTIP")
        strExecPara(1) = drowConfData(0)("CF014_AGENTPORT")
        strExecPara(2) = drowConfData(0)("CF014_MYIP")
        strExecPara(3) = drowConfData(0)("CF014_BROWSER")
        strExecPara(4) = drowConfData(0)("CF014_TCPTIME")
        strExecPara(5) = drowConfData(0)("CF014_DEBUG")
        strExecPara(7) = drowConfData(0)("CF014_GROUP_ID")
        strExecPara(8) = drowConfData(0)("CF014_USER_ID")
        strExecPara(9) = drowConfData(0)("CF014_ROSPASS")
        strExecPara(10) = drowConfData(0)("CF014_URL")
        strExecPara(11) = "c"

        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB04", "CFROS3")

        ' Selects the row for this chain, vendor, direction (1 send, 2 receive), output box 4 and
        ' file ID. Failures in this block return False without setting strStatus.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB05", "CFSNDRCV") Then
            strConfKey = "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
            strConfKey = strConfKey & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' AND "
            If ITB099.strProcMode = "SND" Then
                strConfKey = strConfKey & "CF019_SR_KBN = '1' AND "
            Else
                strConfKey = strConfKey & "CF019_SR_KBN = '2' AND "
            End If
            '出力ボックス
            strConfKey = strConfKey & "CF019_PRT_NO = '4' AND "

            strConfKey = strConfKey & "CF019_FILE_ID = '" & ITB099.strFileID & "'"
            drowConfData = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strConfKey)
            If drowConfData.Length = 0 Then
                ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB05", "CFSNDRCV")
                Return False
            Else
                strExecPara(6) = drowConfData(0)("CF019_CT_FILE_NM")
                strPCfileName = drowConfData(0)("CF019_PC_FILE_NM")
            End If
        Else
            Return False
        End If

        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB05", "CFSNDRCV")

        Return True

    End Function

    '********************************************************
    '　機能：クライアント定義ファイルより PC格納ファイルパスを取得
    '********************************************************
    Private Function getPCfilePath(ByVal strConfigPath As String) As Boolean

        Dim strReturnValue As String
        Dim strResult As String
        Dim intLength As Long

        ' 256-character buffer the API writes into; only the first intLength characters are kept.
        strReturnValue = New String(" ", 256)

        Try
            ' Where kernel32 cannot be loaded, the fallback reader supplies the same value and its
            ' length stands in for the API's count.
            intLength = GetPrivateProfileString(strROSConfSection, strROSConfKey, "", strReturnValue, 256, strConfigPath)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ' kernel32 の無いところ (Mono) では同じキーを定義ファイルから読む
            strReturnValue = ReadIniValue(strConfigPath, strROSConfSection, strROSConfKey)
            intLength = strReturnValue.Length
        End Try

        ' A missing file or key gives length 0; the user is warned in a dialog and the caller sets
        ' 9905.
        If intLength <= 0 Then
            MsgBox("クライアント定義ファイルの読み込みに失敗しました" & vbCrLf & _
                   "定義ファイルが存在しない、又は破損している可能性があります " & vbCrLf & _
                   "定義ファイルを確認して下さい", MsgBoxStyle.Exclamation, "送受信設定情報")
            Return False
        End If

        ' Cuts the buffer to the returned count, dropping the leftover padding.
        strRos3ConfPath = Mid(strReturnValue, 1, intLength)


        Return True

    End Function

    '********************************************************
    '　機能：ini ファイルの [section] の key の値 (無ければ空)。kernel32 の
    '　　　　GetPrivateProfileString の無いところ (Mono) で使う
    '********************************************************
    Public Shared Function ReadIniValue(ByVal iniFilename As String, ByVal section As String, ByVal key As String) As String

        ' True while the lines read belong to a header naming the wanted section.
        Dim blnSection As Boolean = False
        Dim strLine As String

        If File.Exists(iniFilename) = False Then
            Return String.Empty
        End If

        For Each strLine In File.ReadAllLines(iniFilename, Encoding.GetEncoding("Shift_JIS"))
            strLine = strLine.Trim()
            ' Header names are compared case-insensitively after trimming, so "[ ros3web ]"
            ' matches; a later header with another name ends the section.
            If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                blnSection = String.Compare(strLine.Substring(1, strLine.Length - 2).Trim(), section, True) = 0
            ElseIf blnSection AndAlso strLine.IndexOf("=") > 0 Then
                If String.Compare(strLine.Substring(0, strLine.IndexOf("=")).Trim(), key, True) = 0 Then
                    Return strLine.Substring(strLine.IndexOf("=") + 1).Trim()
                End If
            End If
        Next

        ' A missing file, section or key all give an empty string, which getPCfilePath treats as
        ' failure.
        Return String.Empty

    End Function

    ''' <summary>
    ''' Joins all twelve slots, each preceded by a space, e.g. " a b ... c". It returns empty as
    ''' soon as any slot is empty or Nothing, which LP_CallROS3 reports as 9910.
    ''' </summary>
    Private Function chkROS3Para() As String

        Dim intCnt As Integer
        Dim strPara As String
        Dim strChkPara As String

        For intCnt = 0 To strExecPara.Length - 1
            If Me.strExecPara(intCnt) = String.Empty Then
                strChkPara = String.Empty
                Return strChkPara
            End If
            ' strPara starts as Nothing, which concatenation treats as empty, so the first pass
            ' gives " " plus slot 0.
            strPara = strPara + " " + Me.strExecPara(intCnt)
        Next

        strChkPara = strPara

        Return strChkPara

    End Function

End Class
