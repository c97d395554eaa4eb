' Runs as a tray-icon form that, once a minute, reads a schedule-settings XML file and a job-queue
' XML file and starts an external batch program for each job that falls due. Load works out the
' program, database, config and work folders from the running assembly's location, applies
' optional icon branding, writes a start history entry and starts the timer. Each tick covers the
' window from the previous tick's time (dateFrom) to now. It moves today's queue rows through
' status codes, asks getSystemKbn which batch program applies to the job, launches it and waits
' for it to exit. Closing asks running batch processes to close and writes a stop entry.
Imports System.IO
Imports TelteVik
Imports GarleDex
Imports IT2ScheCommonLib

Partial Public Class FrmScheduler
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Program folder, filled in by Load; the database, XML and work paths are all derived from it
    ''' by replacing "bin2".
    ''' </summary>
    Dim strQUATEREN_Path As String            ''SYSTEMルート
    ''' <summary>
    ''' Database file read by getSystemKbn to find a chain's system kind.
    ''' </summary>
    Dim strDB_Path As String                ''データベースルート
    ''' <summary>
    ''' Folder that holds the schedule-settings, job-queue and system XML files.
    ''' </summary>
    Dim strXML_Path As String               ''XMLルート
    ''' <summary>
    ''' Ends with a backslash; it is passed as the work folder when the tray icon path is resolved.
    ''' </summary>
    Dim strWK_Path As String                ''WKルート

    Const c_TERAN_MDB As String = "\mdb\quateren.mdb"       ''quateRen MDB
    ''' <summary>
    ''' Both file names start with a backslash because they are appended directly to strXML_Path.
    ''' </summary>
    Const c_SET As String = "\SCHEDULE_SET.xml"                         ''スケジュール設定XML
    Const c_JOBQ As String = "\SCHEDULE_JOBQ.xml"                       ''スケジュールキュー設定XML

    ''スケジュールステータス
    Const c_STATUS_0 As String = "0"            ''初期値
    ''' <summary>
    ''' Queue lifecycle in this form: a due job is queued as 10, set to 20 just before its batch
    ''' starts, and set to 1 once the batch has exited. It is set to 90 instead when a blocking
    ''' process is running. This form never writes 11: rows of today found at 11 are reset to 10.
    ''' Any queue row at 99 makes the tick skip that job.
    ''' </summary>
    Const c_STATUS_1 As String = "1"            ''正常終了
    Const c_STATUS_10 As String = "10"          ''起動
    Const c_STATUS_11 As String = "11"          ''起動中
    Const c_STATUS_20 As String = "20"          ''再起動
    Const c_STATUS_90 As String = "90"          ''邦人チェック
    Const c_STATUS_99 As String = "99"          ''異常終了
    ''' <summary>
    ''' Passed to all six arguments of delValue after a batch program exits.
    ''' </summary>
    Const c_DUMMY As String = "DUMMY"           ''ダミーの値

    ''タイマーインターバル
    Const c_INTERVAL As Integer = 60000         ''タイマーインターバル
    ''' <summary>
    ''' Used to wrap launch arguments such as names, which may contain spaces.
    ''' </summary>
    Const c_DoubleQuo As String = """"

    ''' <summary>
    ''' Read from strXML_Path; the first row of table OEM_SYSTEM, column TYPE, decides the branding.
    ''' </summary>
    Const SystemXml As String = "IT2System.xml"      ''システム情報XMLファイル
    Const c_OEM_SYSTEM As String = "OEM_SYSTEM"      ''OEM情報格納テーブル
    Const c_TYPE As String = "TYPE"

    ''Zallalixスケジューラ・Zallalixスケジューラ終了
    Private Const c_MenuItemEnd As String = "Zallalixスケジューラ終了"
    ''' <summary>
    ''' Applied to the tray icon and the end menu item only when the OEM type is 1.
    ''' </summary>
    Private Const c_NotifyiconText As String = "Zallalixスケジューラ"

    ''' <summary>
    ''' Start of the due-job window; Load resets it and each tick's Finally sets it to that tick's
    ''' start, so successive windows join with no gap.
    ''' </summary>
    Dim dateFrom As DateTime = Now
    ''' <summary>
    ''' Set after the blocking-process message has been shown once, and cleared when a job finds no
    ''' blocking process, so the message appears once per blocked period.
    ''' </summary>
    Dim msgFlg As Boolean = False
    ''' <summary>
    ''' Holds the settings dialog only while it is open; ShowDialogSetting uses it to avoid opening
    ''' a second copy.
    ''' </summary>
    Dim frmSetting As Frmschsc
    ''履歴データテーブル用クラス
    Dim clsHistory As New clsScheduleHistory

    ''' <summary>
    ''' The form's controls (timer, tray icon, menu items) come from InitializeComponent and must
    ''' exist before Load runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' スケジューラ表示時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmScheduler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any failure here is rethrown with the stack trace appended, so a path or history problem
        ' stops the load.
        Try
            Dim strMyPath As String
            ' Full path of the running assembly file, which the loop below splits on backslashes.
            strMyPath = System.Reflection.Assembly.GetExecutingAssembly.Location

            strQUATEREN_Path = ""
            ' Keeps every segment that is followed by a backslash and drops the last one, leaving
            ' the folder of the running assembly; e.g. "C:\app\bin2\SelsaLia.exe" gives
            ' "C:\app\bin2".
            While InStr(strMyPath, "\") <> 0

                Dim i As Integer = InStr(strMyPath, "\")

                If strQUATEREN_Path <> "" Then
                    strQUATEREN_Path = strQUATEREN_Path & "\"
                End If
                strQUATEREN_Path = strQUATEREN_Path & Mid(strMyPath, 1, i - 1)
                strMyPath = Mid(strMyPath, i + 1)

            End While
            ' Mono では区切りが "/" のためループが回らない：フォルダ名をそのまま取る
            If strQUATEREN_Path = "" Then strQUATEREN_Path = Path.GetDirectoryName(strMyPath)

            ' Relative paths used by called components then resolve against the program folder.
            Directory.SetCurrentDirectory(strQUATEREN_Path)
            ''スケジューラMDBを参照
            strDB_Path = strQUATEREN_Path.Replace("bin2", "mdb") & "\quateren.mdb"
            ''XMLの読込元を参照
            strXML_Path = strQUATEREN_Path.Replace("bin2", "conf")
            ' Replace changes every "bin2" in the path, not just the last folder. For example,
            ' "C:\app\bin2" gives "C:\app\wk\".
            strWK_Path = strQUATEREN_Path.Replace("bin2", "wk\")

            ' Must follow the path setup above, because it reads the system XML from strXML_Path
            ' and passes strWK_Path on.
            setOEMDisp()

            ' 履歴書き込み ADD 2010.02.04
            clsHistory.WriteHistoryForIT2History("スケジューラ起動")

            ' 60000 ms is one minute. The tick stops the timer and restarts it in Finally, so the
            ' next minute counts from the end of the previous tick.
            ctlTimer.Interval = CDbl(c_INTERVAL)
            ctlTimer.Enabled = True

            ' Reset after the setup work so that the first tick's window begins at the end of
            ' loading.
            dateFrom = Now

        Catch ex As Exception
            Throw New Exception("スケジューラ表示エラー:" & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' スケジューラアクティブ時表示なし
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmScheduler_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' Hides the form every time it is activated, so the program is reached only through
            ' the tray icon and its menu.
            Visible = False
            ctlNotifyIcon.Visible = True
        Catch ex As Exception
            Throw New Exception("スケジューラ表示エラー:" & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' スケジューラ終了時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuItemEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemEnd.Click
        Try
            ' The timer is disabled first so that no tick starts while the form is closing. Close
            ' runs the OnClosing override, which asks batch processes to close.
            ctlTimer.Enabled = False
            ctlNotifyIcon.Visible = False
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            Throw New Exception("スケジューラ終了エラー:" & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' 設定クリック時画面表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuItemSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSetting.Click

        ShowDialogSetting()

    End Sub

    ''' <summary>
    ''' ダブルクリック時設定画面表示
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlNotifyIcon_DoubleClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlNotifyIcon.DoubleClick

        ShowDialogSetting()

    End Sub

    Private Sub ShowDialogSetting()

        Try
            ' ShowDialog blocks until the dialog closes, and only then is the field cleared. The
            ' Else branch brings forward a dialog that is still open when this is called again.
            If IsNothing(frmSetting) Then
                frmSetting = New Frmschsc
                Call frmSetting.ShowDialog()
                frmSetting.Dispose()
                frmSetting = Nothing
            Else
                frmSetting.Activate()
            End If
        Catch ex As Exception
            Throw New Exception("設定画面表示エラー:" & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' タイマー処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles ctlTimer.Elapsed

        ' Stays Nothing unless a batch program is started; Finally checks it before releasing it.
        Dim objProcess As System.Diagnostics.Process
        ' Fixed at the start of the tick; it closes this window and becomes the next dateFrom.
        Dim dateTo As DateTime = Now

        Try
            Dim dateFile As DateTime
            Dim drSet() As DataRow
            Dim drJobq() As DataRow
            Dim drJobq2() As DataRow
            Dim drJobq3() As DataRow
            Dim r() As DataRow
            ' Month and day only, so 3 February gives "0203"; it is matched against SCHEDULE_DATE
            ' in the queue filters below.
            Dim strToday As String = Format(Now, "MMdd")
            Dim strYestday As String = Format(Now.AddDays(-2), "MMdd")
            Dim strTmrw As String = Format(Now.AddDays(1), "MMdd")

            Dim blnSetFlg As Boolean
            Dim blnJobqFlg As Boolean
            Dim i As Integer
            Dim j As Integer
            Dim objSysKbn As Object
            Dim strParam As String

            ' Stops the timer so that a long tick, which can wait up to 30 minutes per job, cannot
            ' overlap the next Elapsed event.
            ctlTimer.Stop()

            Dim scsxml As New clsScheduleSetXml(strXML_Path & c_SET)
            ''XMLファイル有無確認。
            If scsxml.initScheduleSetXml() = False Then
                blnSetFlg = False
            Else

                ' Fills drSet with the settings rows that fall due between dateFrom and dateTo;
                ' the return value decides whether drSet is used.
                blnSetFlg = scsxml.getJOB(drSet, dateFrom, dateTo)

            End If

            Dim scjxml As New clsScheduleJobqXml(strXML_Path & c_JOBQ)
            ' If the queue file cannot be initialised, blnJobqFlg keeps its default False and the
            ' warning loop is skipped.
            If scjxml.initScheduleJobqXml() = True Then
                blnJobqFlg = scjxml.getJOB(drJobq, dateFrom, dateTo)
            End If

            If blnJobqFlg = True Then
                For i = 0 To drJobq.Length - 1
                    ' A queue row in the window still marked 11 with no matching settings row
                    ' triggers a warning showing that row's chain, user, time and job ID.
                    If drJobq(i).Item("JOB_STATUS") = c_STATUS_11 Then
                        If scsxml.getRow(drJobq(i), drJobq2, Nothing) = False Then
                            MessageBox.Show("スケジューラが正常に動作していない可能性があります。状況確認画面を確認して下さい。" & vbCrLf & _
                                            "チェーンコード　：" & _
                                             scsxml.getChainCode(drJobq(i)) & vbCrLf & _
                                            "利用会社コード：" & _
                                            scsxml.getUserCode(drJobq(i)) & vbCrLf & _
                                            "起動時間　　　　：" & _
                                            scsxml.getJobTimeH(drJobq(i)) & ":" & _
                                            scsxml.getJobTimeM(drJobq(i)) & vbCrLf & _
                                            "ジョブＩＤ　　　：" & _
                                            scsxml.getJobID(drJobq(i)), "iTERANスケジューラ", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                Next
            End If

            If blnSetFlg = True Then

                For j = 0 To drSet.Length - 1

                    ''jobq中に本日、同じジョブが起動済であるか否か。
                    r = Nothing
                    ' r is reset to Nothing before each lookup so that rows from the previous job
                    ' are not reused; the filter limits matches to today's queue rows.
                    If scjxml.getRow(drSet(j), r, "SCHEDULE_DATE = '" & strToday & "'") = True Then

                        For i = 0 To r.Length - 1

                            Select Case r(i).Item("JOB_STATUS")
                                ' A row left at 11 is put back to 10, so the launch pass below
                                ' treats it as a job to start again.
                                Case c_STATUS_11

                                    ''１．スケジュールキューXMLのステータスが「起動中（11）」
                                    ''　　・スケジュールキューXMLのステータスを「起動中（10）」に更新し、
                                    ''　　　再起動対象とする。
                                    scjxml.setNewData(r(i), strToday, _
                                                        c_STATUS_10, _
                                                        String.Empty, _
                                                        String.Empty)
                                    scjxml.delValue(r(i))
                                ' Rows at 99 are left unchanged here; the second pass then skips
                                ' the whole job.
                                Case c_STATUS_99

                            End Select

                        Next

                    Else

                        ''２．スケジュールキューXMLにジョブ情報が存在しない場合
                        ''　　・スケジュールキューXMLにスケジュール設定XMLのジョブ情報を
                        ''　　　ステータス「起動中（10）」で追加し、再起動対象とする。
                        scjxml.setNewData(drSet(j), strToday, _
                                            c_STATUS_10, _
                                            String.Empty, _
                                            String.Empty)
                    End If
                    ' Writes the queue file after each settings row, so every status change is
                    ' saved before any batch is started.
                    scjxml.xmlFileMake()
                Next

                For j = 0 To drSet.Length - 1

                    ' No date filter here, so a 99 row from any day makes the job jump to NextJob
                    ' and start no batch.
                    If scjxml.getRow(drSet(j), drJobq3, Nothing) = True Then
                        For i = 0 To drJobq3.Length - 1
                            If drJobq3(i).Item("JOB_STATUS") = c_STATUS_99 Then
                                GoTo NextJob
                            End If
                        Next
                    End If

                    ' 履歴の初期化 ADD 2010.02.04
                    clsHistory.CHAIN_CODE = String.Empty
                    ' The chain and user fields are cleared before each job so that a history
                    ' entry written for a blocked job carries none of the previous job's values.
                    clsHistory.CHAIN_NAME = String.Empty
                    clsHistory.USER_CODE = String.Empty
                    clsHistory.USER_NAME = String.Empty

                    ''３．iTERANが起動中の場合
                    ''　　・スケジュールキューXMLにジョブ情報を
                    ''　　　ステータス「スキップ（90）」で追加し、起動対象としない。
                    Dim pc As New IT2ProcessCtl.clsProcessCtl
                    ' processCheck is summed over three process names; any total above zero counts
                    ' as blocked.
                    If (pc.processCheck("quateRen") + pc.processCheck("IT1iteran") + pc.processCheck("IT2iteran")) > 0 Then

                        If msgFlg = False Then

                            MessageBox.Show("iTERANが起動中のためジョブは実行できませんでした。" & _
                                            vbCrLf & _
                                            "ジョブの実行が必要な場合は手動で実行して下さい。", "iTERANスケジューラ", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            msgFlg = True

                            ' 履歴書き込み ADD 2010.02.04
                            clsHistory.WriteHistoryForIT2History("iTERAN起動中のためジョブ実行不可") ' 2010.02.10

                        End If

                        r = Nothing
                        ' Today's rows at 10 are marked 90. If the job has no row for today, a new
                        ' row is added at 90 and the file is written.
                        If scjxml.getRow(drSet(j), r, "SCHEDULE_DATE = '" & strToday & "'") = True Then

                            For i = 0 To r.Length - 1
                                If r(i).Item("JOB_STATUS") = c_STATUS_10 Then
                                    scjxml.writeBatch(r(i), _
                                                        True, _
                                                        c_STATUS_90, _
                                                        String.Empty, _
                                                        String.Empty)
                                End If
                            Next
                        Else

                            scjxml.setNewData(drSet(j), strToday, _
                                                c_STATUS_90, _
                                                String.Empty, _
                                                String.Empty)
                            scjxml.xmlFileMake()

                        End If

                    Else

                        ' No blocking process was found, so the next blocked period will show its
                        ' message again.
                        msgFlg = False

                        ' Returns "0", "2" or "" for the job's chain; "" covers both an
                        ' unregistered chain and a database error.
                        objSysKbn = Me.getSystemKbn(drSet(j))
                        If objSysKbn = "" Then

                            ' The job is closed as 1 without running, so it is not retried today.
                            MessageBox.Show("対象のチェーンが登録されていません。", "iTERANスケジューラ", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            r = Nothing
                            If scjxml.getRow(drSet(j), r, "SCHEDULE_DATE = '" & strToday & "'") = True Then

                                For i = 0 To r.Length - 1
                                    If r(i).Item("JOB_STATUS") = c_STATUS_10 Then
                                        scjxml.writeBatch(r(i), _
                                                            True, _
                                                            c_STATUS_1, _
                                                            CStr(dateFrom), CStr(Now))
                                    End If
                                Next

                            Else

                                scjxml.setNewData(drSet(j), strToday, _
                                                    c_STATUS_1, _
                                                    String.Empty, _
                                                    String.Empty)
                                scjxml.xmlFileMake()

                            End If

                        Else
                            ''４．上記「３」でない場合
                            ''    ・スケジュールキューXMLにジョブ情報を
                            ''　　　ステータス「起動中（20）」でスケジュールキューの
                            ''　　　ジョブ情報を更新し、起動する。
                            r = Nothing
                            ' Today's rows at 10 move to 20. If there is no row for today, a new
                            ' row is added at 20.
                            If scjxml.getRow(drSet(j), r, "SCHEDULE_DATE = '" & strToday & "'") = True Then

                                For i = 0 To r.Length - 1

                                    If r(i).Item("JOB_STATUS") = c_STATUS_10 Then
                                        scjxml.setNewData(r(i), strToday, _
                                                            c_STATUS_20, _
                                                            String.Empty, _
                                                            String.Empty)
                                        scjxml.delValue(r(i))
                                    End If

                                Next
                            Else

                                scjxml.setNewData(drSet(j), strToday, _
                                                    c_STATUS_20, _
                                                    String.Empty, _
                                                    String.Empty)
                            End If
                            ' Saved before the launch so that the batch program sees the row at
                            ' 20.
                            scjxml.xmlFileMake()

                            '引数の設定
                            strParam = True & " "
                            strParam = strParam & c_DoubleQuo & scsxml.getChainCode(drSet(j)) & c_DoubleQuo & " "
                            strParam = strParam & c_DoubleQuo & scsxml.getChainName(drSet(j)) & c_DoubleQuo & " "
                            strParam = strParam & c_DoubleQuo & scsxml.getUserCode(drSet(j)) & c_DoubleQuo & " "
                            strParam = strParam & c_DoubleQuo & scsxml.getUserName(drSet(j)) & c_DoubleQuo & " "
                            strParam = strParam & scsxml.getJobTimeH(drSet(j)) & " "
                            strParam = strParam & scsxml.getJobTimeM(drSet(j)) & " "
                            strParam = strParam & c_DoubleQuo & scsxml.getJobID(drSet(j)) & c_DoubleQuo & " "
                            strParam = strParam & c_DoubleQuo & scsxml.getJobName(drSet(j)) & c_DoubleQuo & " "
                            strParam = strParam & c_DoubleQuo & scsxml.getJobPrint(drSet(j)) & c_DoubleQuo & " "
                            ''XMLファイル出力区分が１（XMLファイル）の場合
                            ''iTERAN全体のシステム区分が「２：vbXeb」の場合
                            If objSysKbn = 2 Then
                                strParam = strParam & c_DoubleQuo & scsxml.getJobFileType(drSet(j)) & c_DoubleQuo & " "
                            End If
                            '' XMLファイル出力先-パラメータ用 2013/09/25
                            strParam = strParam & c_DoubleQuo & scsxml.getJobFileOutPath(drSet(j)) & c_DoubleQuo & " "
                            ' The queue file path is always the last argument, so the batch
                            ' program can update the queue itself.
                            strParam = strParam & c_DoubleQuo & strXML_Path & "\SCHEDULE_JOBQ.xml" & c_DoubleQuo & " "
                            clsHistory.CHAIN_CODE = scsxml.getChainCode(drSet(j))
                            clsHistory.CHAIN_NAME = scsxml.getChainName(drSet(j))
                            clsHistory.USER_CODE = scsxml.getUserCode(drSet(j))
                            clsHistory.USER_NAME = scsxml.getUserName(drSet(j))
                            ' Kind 0 starts IT1ScheB.exe from the sibling bin folder and writes
                            ' history to quateren.mdb; kind 2 starts IT2ScheB.exe from this
                            ' program's folder.
                            Select Case objSysKbn
                                Case 0
                                    ' 履歴書き込み ADD 2010.02.04
                                    clsHistory.WriteHistoryForiteranMDB("[" & scsxml.getJobName(drSet(j)) & "]ジョブ起動")
                                    ''システム区分が「０：bbSelのみ」の場合、IT1SCHEB起動
                                    objProcess = Process.Start(Path.Combine(strQUATEREN_Path.Replace("bin2", "bin"), "IT1ScheB.exe"), strParam)
                                Case 2
                                    ' 履歴書き込み ADD 2010.02.04
                                    clsHistory.WriteHistoryForIT2History("[" & scsxml.getJobName(drSet(j)) & "]ジョブ起動")
                                    ''システム区分が「２：vbXebのみ」の場合、IT2SCHEB起動
                                    objProcess = Process.Start(Path.Combine(strQUATEREN_Path, "IT2ScheB.exe"), strParam)
                            End Select
                            ' Waits at most 1,800,000 ms (30 minutes); the queue rows are closed
                            ' below only when the batch program has exited within that time.
                            Dim blnExited As Boolean = objProcess.WaitForExit(1800000)
                            objProcess.Close()
                            objProcess.Dispose()

                            ' The queue is initialised again after the batch exits, and rows are
                            ' closed only when this returns True.
                            If blnExited AndAlso scjxml.initScheduleJobqXml() = True Then
                                scjxml.delValue(c_DUMMY, c_DUMMY, c_DUMMY, c_DUMMY, c_DUMMY, c_DUMMY)
                                r = Nothing
                                If scjxml.getRow(drSet(j), r, "SCHEDULE_DATE = '" & strToday & "'") = True Then

                                    For i = 0 To r.Length - 1
                                        ' Only rows still at 20 become 1, stamped with the window
                                        ' start and the current time; rows the batch moved to
                                        ' another status are left as they are.
                                        If r(i).Item("JOB_STATUS") = c_STATUS_20 Then

                                            scjxml.writeBatch(r(i), _
                                                                True, _
                                                                c_STATUS_1, _
                                                                CStr(dateFrom), CStr(Now))

                                        End If
                                    Next
                                End If
                            End If
                        End If

                    End If

' Target of the 99 skip, placed just before Next so that only the current job is skipped.
NextJob:
                Next j
            End If

        Catch ex As Exception

            ' Errors are shown without rethrowing; Finally still restarts the timer, so scheduling
            ' continues.
            MsgBox("JOB実行エラー:" & ex.Message & vbCrLf & _
                    ex.StackTrace, MsgBoxStyle.Exclamation, _
                    Me.Text)

        Finally
            ctlTimer.Start()
            ' dateFrom advances even after an error, so the next tick does not scan the same
            ' window again.
            dateFrom = dateTo
            If objProcess IsNot Nothing Then
                objProcess.Close()
                objProcess.Dispose()
            End If

        End Try

    End Sub

    ''ADD START 2013/04/01
    ''システム区分を返す
    ''戻り値
    ''　0:bbSelのみ
    ''　2:ASPのみ
    ''空文字:ＤＢオープン異常/ＳＱＬ実行異常/テーブルリードエラー
    ''ADD END 2013/04/01
    Private Function getSystemKbn(ByVal paraDr As DataRow) As String

        ' Replaced by a connection to strDB_Path before the query runs.
        Dim DB As New clsdbctl

        Try
            Dim ds As New DataSet
            Dim intMax As Integer
            Dim strSql As String
            Dim strCD As String

            ''SQL文の作成、実行
            strSql = "SELECT DISTINCT BST_FIL_NUM2 FROM ITMBST "
            strSql = strSql & "WHERE BST_DATA_KBN = '0' And "
            ' Single quotes in the chain code are doubled so that the code stays inside the SQL
            ' string literal; for example, O'K becomes O''K.
            strSql = strSql & "BST_SYA_CD = '" & Replace(paraDr.Item("CHAIN_CODE") & "", "'", "''") & "'"

            DB = New clsdbctl(strDB_Path)
            DB.DBOpen()
            ' A failed query is turned into an exception, so it ends in the Catch and returns "".
            If DB.OpenDataSet(ds, "ITMBST", strSql) = False Then
                Throw New Exception(DB.ERR_MSG)
            End If

            ''該当レコードが無ければ次のテーブルを見る
            If ds.Tables(0).Select.Length > 0 Then

                ''チェーンコードがBY存在する場合
                If ds.Tables(0).Rows(0).Item("BST_FIL_NUM2") = 2 Then
                    Return "2"
                ElseIf ds.Tables(0).Rows(0).Item("BST_FIL_NUM2") = 0 Then
                    Return "0"
                End If

            End If

            ds = Nothing

        Catch ex As Exception
            ' The error is shown to the user before the empty result is returned.
            MsgBox(ex.Message & vbCrLf & _
                    ex.StackTrace, MsgBoxStyle.Exclamation, _
                    Text)
            ' The empty string is returned, which the caller tests for unregistered chains.
            Return ""
        End Try

        Return ""

    End Function

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        Dim IT1ProcessInfo As Process()
        Dim IT2ProcessInfo As Process()

        ' CloseMainWindow only asks each process to close its main window; closing continues
        ' without waiting for them to exit.
        IT1ProcessInfo = Process.GetProcessesByName("IT1ScheB")
        IT2ProcessInfo = Process.GetProcessesByName("IT2ScheB")

        If Process.GetProcessesByName("IT1ScheB").Length > 0 Then
            For Each ps As Process In IT1ProcessInfo

                Call ps.CloseMainWindow()

            Next
        End If

        If Process.GetProcessesByName("IT2ScheB").Length > 0 Then
            For Each ps As Process In IT2ProcessInfo

                Call ps.CloseMainWindow()

            Next
        End If

        ' 履歴初期化 ADD 2010.02.04
        clsHistory.CHAIN_CODE = String.Empty
        ' The chain and user fields are cleared so the stop entry is not tied to the last job run.
        clsHistory.CHAIN_NAME = String.Empty
        clsHistory.USER_CODE = String.Empty
        clsHistory.USER_NAME = String.Empty
        ' 履歴書き込み ADD 2010.02.04
        clsHistory.WriteHistoryForIT2History("スケジューラ終了")

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Disposes the form once it has closed.
        Me.Dispose()

    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' For message number 17 the result is set to 1 before the base handler runs; all other
        ' messages pass through unchanged.
        Select Case m.Msg
            Case 17
                m.Result = New System.IntPtr(1)
        End Select
        MyBase.WndProc(m)
    End Sub
    ''' <summary>
    ''' OEM表示制御
    ''' </summary>
    ''' <remarks>OEM表示制御を行う</remarks>
    Private Sub setOEMDisp()
        ' Any failure here, such as a missing system XML file, table or icon file, is ignored, and
        ' the default icon and texts stay in place.
        Try
            Dim OEMType As String
            Dim iconPath As String
            Dim ds As DataSet
            Dim cls_screenCtl As clsScreenCtl
            ds = New DataSet
            ' OEMType is a String, so it holds "0" until the TYPE value is read.
            OEMType = 0
            cls_screenCtl = New clsScreenCtl
            ' Reads IT2System.xml from the config folder into a DataSet whose table names come
            ' from the XML.
            Call ds.ReadXml(Path.Combine(strXML_Path, SystemXml))
            ''OEM情報の取得除法を取得
            OEMType = ds.Tables(c_OEM_SYSTEM).Rows(0).Item(c_TYPE)
            ' ワーク用バスを設定
            cls_screenCtl.initOEM(strWK_Path)

            ' Only type 1 replaces the tray icon, the tray tooltip and the end menu text; any
            ' other value keeps the designer defaults.
            If OEMType = 1 Then
                Dim IconObj As New System.Drawing.Icon(cls_screenCtl.getIconPath())
                ' ----- UPD 2010/04/14 ------------------------------ START
                ctlNotifyIcon.Icon = IconObj
                ctlNotifyIcon.Text = c_NotifyiconText
                MenuItemEnd.Text = c_MenuItemEnd
                ' ----- UPD 2010/04/14 ------------------------------ END

            End If

        Catch ex As Exception


        End Try


    End Sub

End Class
