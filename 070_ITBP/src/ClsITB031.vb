' Runs one send or receive exchange through the external J_MODULE.EXE for the current chain and
' vendor codes, and records the outcome in the intermediary history. JCAControlProc is the entry
' point: it reads the program folder from the CFJCA settings and checks the program's product
' version. From 5 up, ClsITB032 builds the control and send/receive files; below 5,
' LP_GetJCALocalInfo sets the send and file numbers first. It then writes JKEYIN.DAT, runs the
' program and reads STATUS.TXT. The class fields strStatus, strSendNo and strFileNo carry values
' between these private methods, so they must run in that order.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ99Z
Public Class ClsITB031

    'メンバー変数
    Private ITZ99Z As ITZP.ClsITZ99Z         '--　ライブラリDLL
    Private ITB099 As ClsITB099

    ''' <summary>
    ''' Four-character result code: set to "9999" when JCAControlProc starts and replaced by the
    ''' start of STATUS.TXT in LP_GetStatusInfo; it is the value written to the history on every
    ''' path.
    ''' </summary>
    Private strStatus As String
    Private strSendNo As String = "001"
    Private strFileNo As String = "01"
    'デフォルトコンストラクタ
    Public Sub New()
        ' The default constructor makes its own instances; the two-argument constructor below
        ' shares the caller's objects, so changes such as strAppPath and strAppVer are seen by the
        ' caller.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITB099 = New ClsITB099
    End Sub
    'コンストラクタ　　必ずコレを呼ぶ
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITB099 As ClsITB099)
        'プロパティ値をメンバー変数へセット
        ITZ99Z = paraITZ99Z
        ITB099 = paraITB099
    End Sub

    ''' <summary>
    ''' Returns True only when the program ran and its status parses to 0; every other outcome
    ''' returns False.
    ''' </summary>
    Public Function JCAControlProc() As Boolean

        Dim datStartTime As Date = Now
        Dim datEndTime As Date
        Dim strProSign As String
        Dim strReRunSign As String
        Dim jCfJca() As System.Data.DataRow

        ' The two sign values are passed only to WriteCMHistory, as the processing sign and the
        ' re-run sign.
        If ITB099.strProcMode = "SND" Then   ' 処理モード:SNDならば送信
            strProSign = "2"
        Else
            strProSign = "1"
        End If
        If ITB099.strReRunMode = "R" Then    ' 完コッピー
            strReRunSign = "1"
        Else
            strReRunSign = "0"               ' 未コピー
        End If
        ' Preset so that any failure before STATUS.TXT is read records "9999" in the history.
        strStatus = "9999"
        'JCA設定情報はITZ99Zに仲介共通に取得し、保持しておこう
        If ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB03", "CFJCA") Then
            'キー:チェインコード+取引先コード
            Dim strKey As String
            ' Filter on chain code and vendor code; only the first matching row is used, so
            ' duplicate rows are ignored.
            strKey = "CF012_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
            strKey = strKey & "CF012_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            jCfJca = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFJCA").Select(strKey)
            '0件ならINVALID
            If jCfJca.Length = 0 Then
                ' The loaded settings table is dropped on both the empty and the found path before
                ' leaving this block.
                ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB03", "CFJCA")
                GoTo JCAControlProc_Err
            End If
            ITB099.strAppPath = jCfJca(0).Item("CF012_APP_PATH")
            '取得した設定情報をDROPする
            ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB03", "CFJCA")
        Else
            GoTo JCAControlProc_Err
        End If


        ' A missing program folder fails here, before GetVersionInfo would be called on a
        ' nonexistent path.
        If System.IO.Directory.Exists(ITB099.strAppPath) = False Then
            GoTo JCAControlProc_Err
        End If

        Dim intFlag As Boolean
        Dim objInfo As System.Diagnostics.FileVersionInfo

        objInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(ITZ99Z.Combine(ITB099.strAppPath, "J_MODULE.EXE"))
        ITB099.strAppVer = objInfo.ProductVersion

        intFlag = False

        If Val(ITB099.strAppVer) >= 5 Then
            intFlag = True
        End If

        If intFlag = True Then
            Dim objITB032 As New ClsITB032(ITZ99Z, ITB099)
            If objITB032.CreateJCACtlFile() = False Then
                GoTo JCAControlProc_Err
            End If
            If objITB032.CreateJCASRFile() = False Then
                GoTo JCAControlProc_Err
            End If
        Else
            'ローカル情報の取得
            If LP_GetJCALocalInfo() = False Then
                ' This failure returns at once with the history entry, so the .ITB restore below
                ' is not run on this path.
                Dim datEndTime2 As Date = Now
                ' 仲介統計情報ヒストリー書込み
                ITZ99Z.p_ITZ09F.WriteCMHistory(datStartTime, datEndTime2, ITB099.lngCMHNO, "", "", ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, strProSign, strStatus, 0, strReRunSign)
                ' 処理結果コードの設定
                JCAControlProc = False
                Exit Function
            End If

            'JKEYINファイル作成
            Dim objITB032 As New ClsITB032(ITZ99Z, ITB099)
            If objITB032.Call_SetJCASRFile() = False Then
                JCAControlProc = False
                Exit Function
            End If

        End If
        ' When any of the three steps returns False, control falls through to JCAControlProc_Err
        ' without a GoTo.
        If LP_CreateJKEYIN() = True Then
            'JCAファイル作成があったら実行
            If LP_CallJCA() = True Then
                'ステータス情報の取得
                If LP_GetStatusInfo() = True Then
                    Dim datEndTime2 As Date = Now
                    ' 仲介統計情報ヒストリー書込み
                    ITZ99Z.p_ITZ09F.WriteCMHistory(datStartTime, datEndTime2, ITB099.lngCMHNO, "", "", ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, strProSign, strStatus, 0, strReRunSign)
                    ' For each of five names, NAME.ITB replaces NAME. File.Delete does not throw
                    ' when NAME is absent, and NAME must be gone before the rename, because
                    ' File.Move throws when the target exists.
                    If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFLJ.ITB")) = True Then
                        System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFLJ"))
                        System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFLJ.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "CNTRFLJ"))
                    End If
                    If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLJ.ITB")) = True Then
                        System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLJ"))
                        System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLJ.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLJ"))
                    End If
                    If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB")) = True Then
                        System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"))
                        System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"))
                    End If
                    If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLJ.ITB")) = True Then
                        System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLJ"))
                        System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLJ.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLJ"))
                    End If
                    If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB")) = True Then
                        System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"))
                        System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"))
                    End If

                    'ステータスで分岐
                    If CInt(strStatus) = 0 Then
                        JCAControlProc = True
                    Else
                        JCAControlProc = False
                    End If
                    Exit Function
                End If
            End If
        End If

' Shared failure exit: it repeats the same five .ITB restores and writes the history with whatever
' strStatus holds, usually "9999".
JCAControlProc_Err:
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFLJ.ITB")) = True Then
            System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFLJ"))
            System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFLJ.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "CNTRFLJ"))
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLJ.ITB")) = True Then
            System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLJ"))
            System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLJ.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLJ"))
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB")) = True Then
            System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"))
            System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"))
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLJ.ITB")) = True Then
            System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLJ"))
            System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLJ.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLJ"))
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB")) = True Then
            System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"))
            System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"))
        End If

        ' 処理結果コードの設定
        datEndTime = Now
        ITZ99Z.p_ITZ09F.WriteCMHistory(datStartTime, datEndTime, ITB099.lngCMHNO, "", "", ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, strProSign, strStatus, 0, strReRunSign)
        JCAControlProc = False
        Exit Function

    End Function

    '****************************************************************************************************************
    '*  Ｃ　ｒ　ｅ　ａ　ｔ　ｅ　Ｊ　Ｋ　Ｅ　Ｙ　Ｉ　Ｎ
    '****************************************************************************************************************
    Private Function LP_CreateJKEYIN() As Boolean

        Dim JKEYINFile As System.IO.StreamWriter
        Dim JKEYIN As String

        ' Any previous JKEYIN.DAT is removed so that the new file holds only this run's fifteen
        ' lines.
        JKEYIN = ITZ99Z.Combine(ITB099.strAppPath, "JKEYIN.DAT")
        If System.IO.File.Exists(JKEYIN) = True Then
            System.IO.File.Delete(JKEYIN)
        End If

        Try
            ' A failure to open the file is logged and reported as False, which sends
            ' JCAControlProc to its failure exit.
            JKEYINFile = New System.IO.StreamWriter(JKEYIN)
        Catch ex As System.Exception
            ITZ99Z.WriteLog(New String() {"ClsITB031", "LP_CreateJKEYIN", ex.Message})
            LP_CreateJKEYIN = False
            Exit Function
        End Try

        ' 1)
        JKEYINFile.WriteLine("quateRen")
        If ITB099.strProcMode = "SND" Then   ' 処理モード:SNDならば送信
            If ITB099.strReRunMode = "R" Then    ' 完コッピー
                ' 2)
                JKEYINFile.WriteLine("4")   '送信完コピー
            Else
                ' 3)
                JKEYINFile.WriteLine("2")   '送信
            End If
        Else
            If ITB099.strReRunMode = "R" Then    ' 完コッピー
                ' 4)
                JKEYINFile.WriteLine("3") '受信完コピー
            Else
                ' 5)
                JKEYINFile.WriteLine("1") '受信
            End If
        End If

        ' 6)
        JKEYINFile.WriteLine(strSendNo)

        ' 7)
        JKEYINFile.WriteLine(strFileNo)

        ' 8)
        JKEYINFile.WriteLine("D")

        ' 9)
        JKEYINFile.WriteLine("N")

        ' 10)
        JKEYINFile.WriteLine("0")

        ' 11)
        JKEYINFile.WriteLine("0")


        ' 12)
        JKEYINFile.WriteLine("0")


        ' 13)
        JKEYINFile.WriteLine("1")


        ' 14)
        JKEYINFile.WriteLine("1")


        ' 15)
        JKEYINFile.WriteLine(Space(83))

        ' The file must be flushed and closed before LP_CallJCA starts the program in the same
        ' folder.
        JKEYINFile.Flush()
        JKEYINFile.Close()

        LP_CreateJKEYIN = True

    End Function

    '****************************************************************************************************************
    '   *  Ｃ　ａ　ｌ　ｌ　　Ｊ Ｃ Ａ
    '   ****************************************************************************************************************
    Private Function LP_CallJCA() As Boolean

        'カレントディレクトリを保持する
        Dim dirCur As String
        ' The working directory is set back to this folder, the folder of the calling assembly,
        ' after the program has run.
        dirCur = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly.Location)

        Dim strJCA As String

        strJCA = ITZ99Z.Combine(ITB099.strAppPath, "J_MODULE.EXE")

        '前回のステータス削除
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "STATUS")) = True Then
            ' STATUS and STATUS.TXT from an earlier run are removed, so LP_GetStatusInfo can only
            ' read a file written by this run and returns False if none was written.
            System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "STATUS"))
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "STATUS.TXT")) = True Then
            System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "STATUS.TXT"))
        End If

        'カレントディレクトリを変更してJCAを実行する
        If Mid(ITB099.strAppPath, 2, 1) = ":" Then ChDrive(Left(ITB099.strAppPath, 2))
        ' ChDir alone does not switch drives, so ChDrive with the first two characters of the
        ' path, e.g. "D:", goes first when the path has a drive letter.
        ChDir(ITB099.strAppPath)

        ' 変数の型をIntegerからLongへ変更する   '10/171期
        Dim ReturnStatus As Long

        ReturnStatus = 0

        ' With Wait set to True, Shell blocks until J_MODULE.EXE exits, so STATUS.TXT is complete
        ' when it is read next; the return value does not affect the result.
        ReturnStatus = Shell(strJCA, vbHide, True)

        ' The drive is switched first, as before the run, then the directory is restored.
        If Mid(dirCur, 2, 1) = ":" Then ChDrive(Left(dirCur, 2))
        ChDir(dirCur)

        LP_CallJCA = True

    End Function

    '****************************************************************************************************************
    '   *  Ｇ ｅ ｔ 　Ｓ ｔ ａ ｔ ｕ ｓ　情　報
    '   ****************************************************************************************************************
    Private Function LP_GetStatusInfo() As Boolean

        Dim ITBR8Z As System.IO.StreamReader
        Dim Status As String
        Dim strStatusFile As System.String

        strStatusFile = ITZ99Z.Combine(ITB099.strAppPath, "STATUS.TXT")


        ' A missing STATUS.TXT means the program wrote no result; JCAControlProc then takes its
        ' failure exit.
        If System.IO.File.Exists(strStatusFile) = False Then
            LP_GetStatusInfo = False
            Exit Function
        End If
        ITBR8Z = New System.IO.StreamReader(strStatusFile)

        Status = ITBR8Z.ReadToEnd()
        ITBR8Z.Close()
        ' Only the first four characters are kept, e.g. "0000 END" gives "0000"; a shorter text is
        ' kept whole.
        strStatus = Left(Status, 4)

        LP_GetStatusInfo = True

    End Function

    '****************************************************************************************************************
    '   *  Ｇ ｅ ｔ 　Ｊ Ｃ Ａ 　ＬＯＣＡＬ　情　報
    '   ****************************************************************************************************************
    Private Function LP_GetJCALocalInfo() As Boolean
        Dim jCfJca() As System.Data.DataRow
        ' Reads CFJCA from the ITB02 section, while JCAControlProc reads it from ITB03, with the
        ' same chain and vendor filter.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFJCA") Then
            Dim strKey As String
            strKey = "CF012_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
            strKey = strKey & "CF012_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            jCfJca = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFJCA").Select(strKey)
            '0件ならINVALID
            If jCfJca.Length = 0 Then
                ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFJCA")
                LP_GetJCALocalInfo = False
                Exit Function
            End If
            ' A non-numeric local number fails here, before CType to Long would throw.
            If IsNumeric(jCfJca(0).Item("CF012_LOCAL_NO")) = False Then
                ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFJCA")
                LP_GetJCALocalInfo = False
                Exit Function
            End If
            ' Zero-padded to at least three digits, e.g. 7 becomes "007"; 1234 stays "1234",
            ' because Format does not cut digits.
            strSendNo = Format(CType(jCfJca(0).Item("CF012_LOCAL_NO"), Long), "000")
            ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFJCA")
            ' The second lookup narrows CFSNDRCV by direction, with 1 for SND and 2 otherwise, and
            ' also by PRT_NO 2 and the current file ID.
            If ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFSNDRCV") Then
                strKey = "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
                strKey = strKey & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' AND "
                If ITB099.strProcMode = "SND" Then
                    strKey = strKey & "CF019_SR_KBN = '1' AND "
                Else
                    strKey = strKey & "CF019_SR_KBN = '2' AND "
                End If
                strKey = strKey & "CF019_PRT_NO = '2' AND "
                strKey = strKey & "CF019_FILE_ID = '" & ITB099.strFileID & "'"
                jCfJca = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strKey)
                '0件ならINVALID
                If jCfJca.Length = 0 Then
                    ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFSNDRCV")
                    LP_GetJCALocalInfo = False
                    Exit Function
                End If
                If IsNumeric(jCfJca(0).Item("CF019_LOCAL_NO")) = False Then
                    ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFSNDRCV")
                    LP_GetJCALocalInfo = False
                    Exit Function
                End If
                ' Padded to two digits, e.g. 3 becomes "03"; each loaded settings table is dropped
                ' on every exit from this method.
                strFileNo = Format(CType(jCfJca(0).Item("CF019_LOCAL_NO"), Long), "00")
                ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFSNDRCV")
                LP_GetJCALocalInfo = True
            Else
                LP_GetJCALocalInfo = False
            End If
        Else
            LP_GetJCALocalInfo = False
        End If
    End Function
End Class
