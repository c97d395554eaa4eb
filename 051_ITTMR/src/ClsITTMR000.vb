' A tray-resident form that checks a schedule file once a minute and runs the jobs whose HHmm time
' fell since the previous check. Load points the working directory at the assembly's folder, ends
' the process if another copy is running, starts the 60-second timer and keeps the database and
' schedule paths. Each tick selects the due rows, creates one ITZ99Z for the batch, sets it up
' from each row's codes and configuration, and passes the row to LPblnElapsed_NSD when VERSION is
' "NSK" or to LPblnElapsed_STD otherwise. datFrom carries the window start from one tick to the
' next, and the job and query methods read the shared ITZ99Z and dsTemp, so they rely on a batch
' having set ITZ99Z.
Option Explicit On 

Imports System.IO
Imports System.Threading
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ014
Imports ITZP.ClsITZ09B

Public Class ClsITTMR000

#Region "変数定義"
    ''' <summary>
    ''' Holds the settings dialog only between its creation and its disposal in mnuSetting_Click or
    ''' ctlNotifyIcon_DoubleClick. A request that finds it set activates the open dialog instead of
    ''' creating a second one.
    ''' </summary>
    Private TMR011 As ClsITTMR011
    ''' <summary>
    ''' Shared helper instance. Load creates it only to read two paths and then releases it. The
    ''' timer creates a new one for each batch and releases it when the batch ends or throws.
    ''' LPblnElapsed_STD, LPblnElapsed_NSD, LPstrErr_Msg and both data set builders read codes,
    ''' paths and configuration from it, so they must run while it is set.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Data set filled by LP_CreateDataSet, LP_CreateDataSet_NSK and the report builders in
    ''' LPblnElapsed_NSD. Each of them puts a new DataSet here before filling it, and the consumer
    ''' receives this reference.
    ''' </summary>
    Private dsTemp As DataSet
    ''' <summary>
    ''' Database path. The settings handlers and the timer change its extension to ".ldb" to find
    ''' the lock file beside it, so "C:\d\db.mdb" is checked as "C:\d\db.ldb".
    ''' </summary>
    Private strDB_Path As String
    ''' <summary>
    ''' Full path of ITTMR.xml, the schedule file read again on every tick.
    ''' </summary>
    Private strXML_Path As String
    ''' <summary>
    ''' Exclusive lower bound of the next schedule window. Only its "HHmm" text is used, so the date
    ''' part has no effect. It moves after a batch ends or throws, and is left unchanged when the
    ''' lock file stops a batch.
    ''' </summary>
    Private datFrom As DateTime = Now
    ''' <summary>
    ''' Result of the last job the loop ran. It is not reset at the start of a tick, so when no rows
    ''' are due the previous tick's value decides which branch runs after the loop.
    ''' </summary>
    Private blnSuccess As Boolean = False
    ''' <summary>
    ''' Timestamp text built at the start of LPblnElapsed_NSD. It is passed to the job classes as
    ''' their update time, and LP_CreateDataSet_NSK reads it back as the key of the rows to send.
    ''' </summary>
    Private strNow As String
    Private MyDeBugMode As Boolean = False      'デバッグ表示 (受信の開始・終了を MsgBox で示す。通常は表示しない)
#End Region

    Public Sub New()
        MyBase.New()

        'この呼び出しはWindows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加する

    End Sub

#Region "フォームイベント処理"

    ''' <summary>
    ''' Runs once when the form loads. The working directory must be set first, because later
    ''' relative paths such as the "..\" report and schema folders are resolved from it.
    ''' </summary>
    Private Sub ClsITTMR000_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim blnLicense As Boolean
        Dim strIniFile As String = System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath)

        '自身が起動したパス（DLLファイルのパス）を取得する
        If True Then
            Dim strPath As String
            Dim strPathW As String
            Dim intPos As Integer

            ' Slashes are first turned into backslashes, so both separator styles split the same
            ' way in the loop below.
            strPath = System.Reflection.Assembly.GetExecutingAssembly.Location.Replace("/", "\")
            strPathW = ""
            ' Each pass moves the segment in front of the first backslash into strPathW. The final
            ' segment, the file name, has no backslash after it and is dropped. For
            ' "C:\app\bin\ITTMR.dll" the passes add "C:", "app" and "bin", giving "C:\app\bin".
            Do While InStr(strPath, "\") <> 0
                intPos = InStr(strPath, "\")
                If strPathW <> "" Then
                    strPathW = strPathW & "\"
                End If
                ' A backslash is added only when strPathW already holds text, so a leading empty
                ' segment adds nothing.
                strPathW = strPathW & Mid(strPath, 1, intPos - 1)
                strPath = Mid(strPath, intPos + 1)
            Loop

            ' For "/opt/app/x.dll" the text becomes "\opt\app\x.dll". The empty first segment is
            ' skipped and strPathW ends as "opt\app". The next line turns this back into
            ' "/opt/app".
            strPath = strPathW
            ' Mono (Linux) の "/" のパスも同じく分け、ルートからの "/" に戻す (ClsITZ09E と同じ)
            If IO.Path.DirectorySeparatorChar = "/"c Then strPath = "/" & strPath.Replace("\", "/")
            'カレントパスの設定
            System.IO.Directory.SetCurrentDirectory(strPath)

        End If


        '二重起動チェック
        If ExistsPrevInstance() Then
            ' End stops the process here, before the timer is enabled, so the second copy never
            ' runs a job.
            MessageBox.Show("このアプリケーションは既に起動しています。")
            End
        End If

        '60秒間隔
        Me.ctlTimer.Interval = 60000
        ' The first Elapsed event comes 60 seconds after load. Every tick compares minutes only,
        ' so a shorter interval would not find more rows.
        Me.ctlTimer.Enabled = True

        ' The first window starts at load. The lower bound is exclusive, so a row whose TIME
        ' equals the load minute is not run on that day's first pass.
        datFrom = Now

        'クラス(COM)の生成
        ITZ99Z = New ClsITZ99Z(blnLicense)

        'テーブル定義プログラムの呼び出し
        Me.strDB_Path = ITZ99Z.p_strDBPath
        ' The schedule file is found under the configured XML folder. The ITZ99Z instance is
        ' needed only for these two values.
        Me.strXML_Path = Me.ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, "ITTMR.xml")

        'OLE-DBのコネクション・クローズ
        ITZ99Z.p_ITZ09D.p_oleCon.Close()
        'クラス(COM)の削除
        ITZ99Z = Nothing

    End Sub

    ''' <summary>
    ''' Runs on every activation but does its work once. After the first pass the tray icon is
    ''' visible, so later activations fail the test and return at once.
    ''' </summary>
    Private Sub ClsITTMR000_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        'まだ終わっていない場合
        If Me.ctlNotifyIcon.Visible = False Then
            'セッティング
            Me.Refresh()
            ' The label text is saved so each blink restores it.
            Dim strOldText As String = Me.lblMsg.Text
            ' Four passes, each with two 500 ms sleeps, block the form for about 4 seconds while
            ' the icon and the notice flash.
            For intCnt As Integer = 0 To 3
                'タスクトレインヘ表示
                Me.ctlNotifyIcon.Visible = True
                'タスクトレイに入る
                Me.lblMsg.Text = "タスクトレイに入ります"
                ' Sleep blocks the UI thread, so Refresh is called to repaint the label before and
                ' after each pause.
                Thread.Sleep(500)
                Me.Refresh()
                'フォーム表示クリア
                Me.ctlNotifyIcon.Visible = False
                Me.lblMsg.Text = strOldText
                Thread.Sleep(500)
                Me.Refresh()
            Next

            ' The form is hidden last, leaving the tray icon and its menu as the only way to reach
            ' the program.
            Me.Visible = False
            'タスクトレインヘ表示
            Me.ctlNotifyIcon.Visible = True

        End If

    End Sub
#End Region

    ''' <summary>
    '''     ドキュメントの時間更新を接収、プログラムを起動する
    ''' </summary>
    Private Sub ctlTimer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles ctlTimer.Elapsed

        '運用時間になりました。対象ファイルがあれば、起動プログラムを起動する
        Dim wklngI As Int32
        ' Set after the job loop to the index of the first row that was not run, so the rows after
        ' a failed job can be listed.
        Dim wklngJ As Int32
        ' Collects the FIL_ID of each skipped row. It starts as Nothing, which VB string
        ' comparison treats as equal to String.Empty at the check before the message.
        Dim strErrMsg As String
        Dim blnLicense As Boolean

        ' True once this tick has created ITZ99Z. It decides whether a connection must be closed
        ' at the end or in the Catch block.
        Dim blnConnected As Boolean = False
        ' Output rows of GetConfInfo. The code reads only element 0, after GetConfInfo returns
        ' True.
        Dim drEach() As DataRow
        ' Scratch text reused for each configuration value read in the loop.
        Dim strScheduleErr As String

        Dim strSql As String
        Dim dtsTemp As New DataSet()
        Dim drTemp() As DataRow
        ' Taken once, so the select, the re-read after a failure and the new datFrom all use the
        ' same upper bound.
        Dim datNow As DateTime


        ' スケジュール管理ファイル「ITTMR.XML」
        datNow = Now()
        ' When the schedule file is missing, the tick does nothing and datFrom stays where it was.
        ' The next tick that finds the file then covers the whole gap since the last run.
        If System.IO.File.Exists(strXML_Path) Then

            ' ReadXml adds to what a DataSet already holds, so rows are cleared before each load.
            dtsTemp.Clear()
            dtsTemp.ReadXml(strXML_Path)

            ' Only the first table is used. It must have TIME, SYA_CD, TRI_CD and FIL_ID columns,
            ' because the filter and the loop read them by name.
            If dtsTemp.Tables.Count <> 0 Then
                ' データを抽出（運用時間から現在まで）
                strSql = String.Empty
                ' TIME is compared as text. This works because "HHmm" is always four zero-padded
                ' digits, so text order matches time order. The lower bound is exclusive and the
                ' upper bound inclusive, so a row runs in exactly one window. When the window
                ' wraps midnight, the two bounds are joined with "or".
                If Format(datFrom, "HHmm") > Format(datNow, "HHmm") Then
                    ' Example across midnight: with datFrom 23:58 and datNow 00:01, "2358" >
                    ' "0001", giving "TIME > '2358' or TIME <= '0001'". That selects 2359, 0000
                    ' and 0001.
                    strSql = strSql & "TIME > '" & Format(datFrom, "HHmm") & "' or "
                Else
                    ' Example within a day: with datFrom 09:00 and datNow 09:01 the filter is
                    ' "TIME > '0900' and TIME <= '0901'", so only 0901 is selected. When both fall
                    ' in the same minute, no row can pass.
                    strSql = strSql & "TIME > '" & Format(datFrom, "HHmm") & "' and "
                End If
                strSql = strSql & "TIME <= '" & Format(datNow, "HHmm") & "' "

                ' Rows come back in ascending TIME order, so earlier jobs run first. An empty
                ' result gives an array with upper bound -1, and the loop below does not run.
                drTemp = dtsTemp.Tables(0).Select(strSql, "TIME ASC")

                ' Any exception from a job leaves the loop. The handler releases the batch, moves
                ' the window and rethrows.
                Try
                For wklngI = drTemp.GetLowerBound(0) To drTemp.GetUpperBound(0)
                    ' The timer is stopped only when at least one row is due. This keeps more
                    ' Elapsed events from being raised while a batch that may run for minutes is
                    ' still going.
                    If wklngI = drTemp.GetLowerBound(0) Then
                        ' タイマーを停止
                        Me.ctlTimer.Stop()
                    End If

                    ' The lock file is checked only before the first row, because blnConnected
                    ' stays True for the rest of the batch.
                    If blnConnected = False Then
                        ' The ".ldb" file beside the database blocks the batch. The tick shows a
                        ' warning, restarts the timer and leaves without moving datFrom, so the
                        ' same rows are due again on the next tick.
                        If New FileInfo(System.IO.Path.ChangeExtension(strDB_Path, "ldb")).Exists Then
                            MsgBox("只今iTeranまたは" & vbCrLf & "スケジュール設定起動中です。", MsgBoxStyle.Exclamation, "スケジュール管理起動")
                            ' タイマーを開始
                            Me.ctlTimer.Start()
                            Exit Sub
                        Else
                            'クラス(COM)の生成
                            ITZ99Z = Nothing
                            ' A new instance is created for each batch and serves every row in it.
                            ' Any instance still held is released first.
                            ITZ99Z = New ClsITZ99Z(blnLicense)

                            blnConnected = True
                        End If
                    End If

                    ITZ99Z.p_intScheduleMode = 1
                    ' The chain and vendor codes come from the row. LPstrErr_Msg and the data set
                    ' builders filter their queries by these two values.
                    ITZ99Z.p_strChainCD = CStr(drTemp(wklngI)("SYA_CD"))
                    ITZ99Z.p_strVenderCD = CStr(drTemp(wklngI)("TRI_CD"))

                    ' Configuration is reloaded for every row, because consecutive rows may carry
                    ' different SYA_CD values.
                    ITZ99Z.p_ITZ09E.p_strChainID = CStr(drTemp(wklngI)("SYA_CD"))
                    ITZ99Z.p_ITZ09E.GetConfFile()

                    ' The report folder is "..\" plus REPORTFLD plus the chain code. It is
                    ' relative to the working directory that Load set.
                    ITZ99Z.p_strReportPath = ITZ99Z.Combine("..\" & ITZ99Z.REPORTFLD, ITZ99Z.p_strChainCD)
                    ' The schema path stays empty unless DTDPATH has a non-null value. In that
                    ' case it becomes "..\" plus that value, and the TIYFMT reports in
                    ' LPblnElapsed_NSD build on it.
                    ITZ99Z.p_strSchemaPath = String.Empty

                    If ITZ99Z.p_ITZ09E.GetConfInfo("DTDPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drEach) Then
                        If IsDBNull(drEach(0).Item("VALUE")) = False Then
                            strScheduleErr = CStr(drEach(0).Item("VALUE"))
                            ITZ99Z.p_strSchemaPath = "..\" & strScheduleErr
                        End If
                    End If

                    ' CHAIN_MOD_FLG becomes p_intChainMod, and a missing or null value gives 0.
                    ' CInt throws on text that is not a number, and the Catch block below rethrows
                    ' that error.
                    If ITZ99Z.p_ITZ09E.GetConfInfo("CHAIN_MOD_FLG", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drEach) Then
                        If IsDBNull(drEach(0)("VALUE")) = False Then
                            strScheduleErr = CStr(drEach(0)("VALUE"))
                            ITZ99Z.p_intChainMod = CInt(strScheduleErr)
                        Else
                            ITZ99Z.p_intChainMod = 0
                        End If
                    Else
                        ITZ99Z.p_intChainMod = 0
                    End If
                    ' VERSION picks the job routine. A missing or null value counts as "STD".
                    If ITZ99Z.p_ITZ09E.GetConfInfo("VERSION", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drEach) Then
                        If IsDBNull(drEach(0).Item("VALUE")) = False Then
                            strScheduleErr = CStr(drEach(0).Item("VALUE"))
                            ITZ99Z.p_strVersion = strScheduleErr
                        Else
                            ITZ99Z.p_strVersion = "STD"
                        End If
                    Else
                        ITZ99Z.p_strVersion = "STD"
                    End If

                    ' Only "NSK" uses the routine whose False result stops the batch. For every
                    ' other version the result of LPblnElapsed_STD is ignored and the row counts
                    ' as done.
                    If ITZ99Z.p_strVersion = "NSK" Then
                        If Not LPblnElapsed_NSD(drTemp(wklngI)) Then
                            blnSuccess = False
                            ' Exit For leaves wklngI on the failed row, and the rows after it are
                            ' then reported as skipped.
                            Exit For
                        Else
                            blnSuccess = True
                        End If
                    Else
                        LPblnElapsed_STD(drTemp(wklngI))
                        blnSuccess = True
                    End If
                Next
                Catch
                    ' The connection exists only if this tick created ITZ99Z, so it is closed only
                    ' in that case.
                    If blnConnected = True Then
                        'OLE-DBのコネクション・クローズ
                        ITZ99Z.p_ITZ09D.p_oleCon.Close()
                    End If
                    ITZ99Z = Nothing
                    ' As after a failed job, the next window starts now, so the rows of this
                    ' batch are not run again.
                    datFrom = Now()
                    ' タイマーを開始
                    Me.ctlTimer.Start()
                    ' Throw rethrows the same exception with its original stack, after the timer
                    ' has been restarted.
                    Throw
                End Try

                ' タイマーを開始
                Me.ctlTimer.Start()

                ' Example with rows 0 to 2: a failure at row 1 gives wklngJ = 2, and row 2's
                ' FIL_ID is listed. When the loop completes, wklngI ends at 3 and wklngJ at 4, so
                ' nothing is listed.
                wklngJ = wklngI + 1
                ' 以下の処理をスキップしました
                For wklngI = wklngJ To drTemp.GetUpperBound(0)
                    strErrMsg = strErrMsg & drTemp(wklngI)("FIL_ID") & vbCrLf
                Next
                ' The failure branch reports the skipped rows and moves the window to the current
                ' time. On success the window moves only to datNow.
                If blnSuccess = False Then
                    ' スケジュール設定でエラーが発生しました
                    If Not System.IO.File.Exists(strXML_Path) Then
                        Exit Sub
                    End If
                    ' The file is read again because the batch can take minutes. This second
                    ' select covers only the rows that came due between datNow and the end of the
                    ' batch, joined with "or" when that span wraps midnight, as the first select is.
                    dtsTemp.Clear()
                    ' Clear removes the earlier rows but keeps the table, so the re-read does not
                    ' duplicate rows.
                    dtsTemp.ReadXml(strXML_Path)

                    strSql = String.Empty
                    Dim datEnd As DateTime = Now()
                    ' Example: with datNow 23:59 and the batch ending at 00:03, the filter is
                    ' "TIME > '2359' or TIME <= '0003'".
                    If Format(datNow, "HHmm") > Format(datEnd, "HHmm") Then
                        strSql = strSql & "TIME > '" & Format(datNow, "HHmm") & "' or "
                    Else
                        strSql = strSql & "TIME > '" & Format(datNow, "HHmm") & "' and "
                    End If
                    strSql = strSql & "TIME <= '" & Format(datEnd, "HHmm") & "' "
                    drTemp = dtsTemp.Tables(0).Select(strSql, "TIME ASC")

                    ' The loop starts at 0 because this array is new. An empty result has upper
                    ' bound -1 and adds nothing.
                    For wklngI = 0 To drTemp.GetUpperBound(0)
                        strErrMsg = strErrMsg & drTemp(wklngI)("FIL_ID") & vbCrLf
                    Next
                    ' The message appears only when at least one FIL_ID was collected. It lists
                    ' the rows left after the failed job and those that came due during the batch.
                    If strErrMsg <> String.Empty Then
                        strErrMsg = "以下の処理をスキップしました" & vbCrLf & strErrMsg
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, strErrMsg, "CLSITTMR000")
                    End If
                    ' Moving the window to now means the rows just listed are not run on the next
                    ' tick.
                    datFrom = Now()
                Else
                    ' On success the next window starts at datNow, so rows that came due while the
                    ' batch ran are picked up on the next tick.
                    datFrom = datNow
                End If

                ' This closes the batch's connection on both the success and the failure branch
                ' before the instance is released.
                If blnConnected = True Then
                    'OLE-DBのコネクション・クローズ
                    ITZ99Z.p_ITZ09D.p_oleCon.Close()
                End If

                'クラス(COM)の削除
                ITZ99Z = Nothing
            End If

        End If

    End Sub

#Region "トレイイベント処理"

    ''' <summary>
    ''' Ends the program from the tray menu. The timer is disabled first so no job starts during
    ''' shutdown.
    ''' </summary>
    Private Sub mnuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnd.Click

        Me.ctlTimer.Enabled = False
        ' The icon is hidden explicitly so it does not stay in the tray after the form closes.
        Me.ctlNotifyIcon.Visible = False
        Me.Close()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the settings dialog from the tray menu. The same checks appear in
    ''' ctlNotifyIcon_DoubleClick, so a change to one should be made in both.
    ''' </summary>
    Private Sub mnuSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetting.Click
        '
        '設定画面を起動する
        '
        Dim strDb_path As String
        Dim fiDbFileInfo As FileInfo
        strDb_path = System.IO.Path.ChangeExtension(Me.strDB_Path, "ldb")

        fiDbFileInfo = New FileInfo(strDb_path)
        ' While the lock file exists, the dialog is refused with a warning and nothing else
        ' happens.
        If fiDbFileInfo.Exists Then
            MsgBox("只今iTeran起動中または" & vbCrLf & "スケジュール管理起動中です。", MsgBoxStyle.Exclamation, "スケジュール設定起動")
            Exit Sub
        Else
            ' ShowDialog returns only when the dialog closes, and the field is then cleared. A set
            ' field therefore means the dialog is still open.
            If IsNothing(TMR011) Then
                '初めての起動 
                TMR011 = New ClsITTMR011
                TMR011.ShowDialog()
                TMR011.Dispose()
                ' Clearing the reference lets the next request create a new dialog.
                TMR011 = Nothing
            Else
                'すでに起動している 
                TMR011.Activate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The same lock-file check and dialog handling as mnuSetting_Click, run when the tray icon is
    ''' double-clicked.
    ''' </summary>
    Private Sub ctlNotifyIcon_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlNotifyIcon.DoubleClick
        '
        '設定画面を起動する
        '
        Dim strDb_path As String
        strDb_path = System.IO.Path.ChangeExtension(Me.strDB_Path, "ldb")

        Dim fiDbFileInfo As FileInfo
        fiDbFileInfo = New FileInfo(strDb_path)

        If fiDbFileInfo.Exists Then
            MsgBox("只今iTeran起動中または" & vbCrLf & "スケジュール管理起動中です。", MsgBoxStyle.Exclamation, "スケジュール設定起動")
            Exit Sub
        Else
            If IsNothing(TMR011) Then
                '初めての起動 
                TMR011 = New ClsITTMR011
                TMR011.ShowDialog()
                TMR011.Dispose()
                TMR011 = Nothing
            Else
                'すでに起動している 
                TMR011.Activate()
            End If
        End If
    End Sub

#End Region

#Region "データセットの作成"
    ''' <summary>
    ''' Builds a query over ITTDNH left-joined to ITTDNM for the current chain and vendor codes and
    ''' loads it into dsTemp as table "ITTDNHM". Header rows are kept only when DNH_SHK_DT is set
    ''' and DNH_SHS_DT is empty.
    ''' </summary>
    Private Function LP_CreateDataSet() As Boolean

        Dim strSQL As String

        ' The field gets a new DataSet, so no earlier rows carry over.
        Me.dsTemp = Nothing
        Me.dsTemp = New DataSet

        '確定した後、出荷された状態のデータを抽出する
        strSQL = "SELECT "
        strSQL = strSQL + " ITTDNH.DNH_SYA_CD AS DNH_SYA_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_BST_CD AS DNH_BST_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_GRP_CD AS DNH_GRP_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_MSE_CD AS DNH_MSE_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_TRI_CD AS DNH_TRI_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_NOU_DT AS DNH_NOU_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_DEN_NO AS DNH_DEN_NO, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_DEN_EDA AS DNH_DEN_EDA, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_CMH_NO AS DNH_CMH_NO, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_DAT_KBN AS DNH_DAT_KBN, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_SYA_NM AS DNH_SYA_NM, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_GRP_NM AS DNH_GRP_NM, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_MSE_NM AS DNH_MSE_NM, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_BUN_CD AS DNH_BUN_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_DEN_KBN AS DNH_DEN_KBN, " & vbCrLf
        ' With p_intChainMod 1 the three name columns are selected one by one. In any other mode
        ' each alias holds the three joined together. For example, names "AB", "C" and "" give
        ' "ABC" under DNH_TRI_NM1, DNH_TRI_NM2 and DNH_TRI_NM3, so readers see the same column
        ' names in both modes.
        Select Case ITZ99Z.p_intChainMod
            Case 1
                strSQL = strSQL + " ITTDNH.DNH_TRI_NM1 AS DNH_TRI_NM1, " & vbCrLf
                strSQL = strSQL + " ITTDNH.DNH_TRI_NM2 AS DNH_TRI_NM2, " & vbCrLf
                strSQL = strSQL + " ITTDNH.DNH_TRI_NM3 AS DNH_TRI_NM3, " & vbCrLf
            Case Else
                strSQL = strSQL + " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
                strSQL = strSQL + " AS DNH_TRI_NM1, " & vbCrLf
                strSQL = strSQL + " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
                strSQL = strSQL + " AS DNH_TRI_NM2, " & vbCrLf
                strSQL = strSQL + " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
                strSQL = strSQL + " AS DNH_TRI_NM3, " & vbCrLf
        End Select

        strSQL = strSQL + " ITTDNH.DNH_HAT_DT AS DNH_HAT_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_BIN AS DNH_BIN, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_URI_KBN AS DNH_URI_KBN, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_BIKO AS DNH_BIKO, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_CHR1 AS DNH_FIL_CHR1, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_CHR2 AS DNH_FIL_CHR2, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_CHR3 AS DNH_FIL_CHR3, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_CHR4 AS DNH_FIL_CHR4, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_CHR5 AS DNH_FIL_CHR5, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_NUM1 AS DNH_FIL_NUM1, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_NUM2 AS DNH_FIL_NUM2, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_NUM3 AS DNH_FIL_NUM3, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_NUM4 AS DNH_FIL_NUM4, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_NUM5 AS DNH_FIL_NUM5, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_TNH_DT AS DNH_TNH_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_RCV_DT AS DNH_RCV_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_TEL_DT AS DNH_TEL_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_JTS_DT AS DNH_JTS_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_PCK_DT AS DNH_PCK_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_DHK_DT AS DNH_DHK_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_SHK_DT AS DNH_SHK_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_SHH_DT AS DNH_SHH_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_SHS_DT AS DNH_SHS_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_SES_DT AS DNH_SES_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_SEL_DT AS DNH_SEL_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_SED_DT AS DNH_SED_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_SEI_ID AS DNH_SEI_ID, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_ADD_KBN AS DNH_ADD_KBN, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_ADD_DT AS DNH_ADD_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_UPD_KBN AS DNH_UPD_KBN, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_UPD_DT AS DNH_UPD_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_DEL_F AS DNH_DEL_F, " & vbCrLf
        ' DNH_FIL_NUM5 is selected again under the aliases DNH_RCD_CNT and DNH_SEQ_CNT, so the
        ' result has those column names.
        strSQL = strSQL + " ITTDNH.DNH_FIL_NUM5 AS DNH_RCD_CNT, " & vbCrLf
        strSQL = strSQL + " ITTDNH.DNH_FIL_NUM5 AS DNH_SEQ_CNT, " & vbCrLf

        strSQL = strSQL + " ITTDNM.DNM_SYA_CD AS DNM_SYA_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_BST_CD AS DNM_BST_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_GRP_CD AS DNM_GRP_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_MSE_CD AS DNM_MSE_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_TRI_CD AS DNM_TRI_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_NOU_DT AS DNM_NOU_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_DEN_NO AS DNM_DEN_NO, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_DEN_EDA AS DNM_DEN_EDA, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_GYO_NO AS DNM_GYO_NO, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_CMH_NO AS DNM_CMH_NO, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_DAT_KBN AS DNM_DAT_KBN, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_JAN_CD AS DNM_JAN_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_SHO_CD AS DNM_SHO_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_HSH_CD AS DNM_HSH_CD, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_SHO_NM AS DNM_SHO_NM, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_SHO_KKK AS DNM_SHO_KKK, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_SHO_IRO AS DNM_SHO_IRO, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_SHO_SIZ AS DNM_SHO_SIZ, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_IRISU AS DNM_IRISU, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_HTN_SU AS DNM_HTN_SU, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_TANI AS DNM_TANI, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_SU AS DNM_SU, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_GEN_TAN AS DNM_GEN_TAN, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_BAI_TAN AS DNM_BAI_TAN, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_GEN_GAK AS DNM_GEN_GAK, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_BAI_GAK AS DNM_BAI_GAK," & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_TEI_SU AS DNM_TEI_SU, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_TEI_HTN AS DNM_TEI_HTN, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_TEI_GEN AS DNM_TEI_GEN, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_TEI_BAI AS DNM_TEI_BAI, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_TEI_GNK AS DNM_TEI_GNK, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_TEI_BIK AS DNM_TEI_BIK, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_KPN_RYU AS DNM_KPN_RYU, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_CHR1 AS DNM_FIL_CHR1, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_CHR2 AS DNM_FIL_CHR2, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_CHR3 AS DNM_FIL_CHR3, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_CHR4 AS DNM_FIL_CHR4, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_CHR5 AS DNM_FIL_CHR5, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_NUM1 AS DNM_FIL_NUM1, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_NUM2 AS DNM_FIL_NUM2, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_NUM3 AS DNM_FIL_NUM3, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_NUM4 AS DNM_FIL_NUM4, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_NUM5 AS DNM_FIL_NUM5, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_JTS_DT AS DNM_JTS_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_ADD_KBN AS DNM_ADD_KBN, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_ADD_DT AS DNM_ADD_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_UPD_KBN AS DNM_UPD_KBN, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_UPD_DT AS DNM_UPD_DT, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_FIL_NUM5 AS DNM_SEQ_CNT, " & vbCrLf
        strSQL = strSQL + " ITTDNM.DNM_DEL_F AS DNM_DEL_F " & vbCrLf
        ' A left join keeps a header that has no detail lines, as one row whose ITTDNM columns are
        ' null. The join matches on all seven key columns.
        strSQL = strSQL + " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf
        strSQL = strSQL + " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf
        strSQL = strSQL + " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL + " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL + " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        ' Single quotes in the codes are doubled so the value stays inside the literal. For
        ' example, O'K becomes 'O''K'.
        strSQL = strSQL + " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(Me.ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL + " And ITTDNH.DNH_TRI_CD = '" & Replace(Me.ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL + " And ITTDNH.DNH_SHK_DT IS NOT NULL "
        strSQL = strSQL + " And ITTDNH.DNH_SHS_DT IS NULL "
        ' The sort runs by header keys and then line number, so each slip's lines come back
        ' together and in order.
        strSQL = strSQL + " order by ITTDNH.DNH_BST_CD,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD, "
        strSQL = strSQL + " ITTDNH.DNH_NOU_DT,ITTDNH.DNH_DEN_NO,ITTDNH.DNH_DEN_EDA,ITTDNM.DNM_GYO_NO " & vbCrLf

        strSQL = strSQL & ""


        Me.dsTemp = Nothing

        ' The field is Nothing when this call starts, so whatever it holds afterwards comes from
        ' OpenDataSet.
        Me.ITZ99Z.p_ITZ09D.OpenDataSet(Me.dsTemp, "ITTDNHM", strSQL)

    End Function
#End Region


#Region "エラーメッセージ作成処理"
    ''' <summary>
    ''' エラーメッセージ作成処理
    ''' </summary>
    Private Function LPstrErr_Msg(ByVal paraProtocol As String) As String

        ' Picks the company code of the latest ITCCMH row for the current chain and vendor. The
        ' subquery takes the latest CMH_ADD_DT without filtering on CMH_SR_KBN, so a row is
        ' returned only when that latest row has CMH_SR_KBN '1'.
        Dim strSql As String
        strSql = "SELECT ITCCMH.CMH_CMP_CD FROM ITCCMH "
        strSql = strSql & " WHERE ITCCMH.CMH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " AND ITCCMH.CMH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " AND ITCCMH.CMH_SR_KBN = '1'" & vbCrLf
        strSql = strSql & " AND ITCCMH.CMH_ADD_DT = "
        strSql = strSql & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strSql = strSql & " AND ITCCMH.CMH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "')"
        Dim strCmpCd As String
        ' Only the first row is read. With no row, strCmpCd stays Nothing and the key below is the
        ' protocol text alone.
        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSql) Then
            If ITZ99Z.p_ITZ09D.p_oleRdr.Read Then
                strCmpCd = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "CMH_CMP_CD")
            End If
        End If
        ITZ99Z.p_ITZ09D.p_oleRdr.Close()
        Dim strProtocolCmpCd As String
        ' The protocol and the company code are joined into one key. For example, "HTTPS" and
        ' "2011" give "HTTPS2011", which selects the no-received-data text. Any key not in this
        ' list of three gets the communication-error text below.
        strProtocolCmpCd = paraProtocol & strCmpCd
        If strProtocolCmpCd = "HTTPS2011" _
            OrElse strProtocolCmpCd = "ZTCP0117" _
            OrElse strProtocolCmpCd = "JCA03" Then
            '新Web受注対応　2013/09/05 Web再送・再受信（HTTP・ZTCP）
            Return "受信データがありません。"
        End If
        Return "通信エラーです。"
    End Function
#End Region

#Region "スケジュール処理"

    ''' <summary>
    ''' Returns True when more than one process with this assembly's name is running. Load then ends
    ''' the new copy.
    ''' </summary>
    Private Function ExistsPrevInstance() As Boolean
        Dim retBool As Boolean = False
        Try
            ' The running process is counted too, so more than one process with this name means
            ' another copy is running. A process with the same name started from another folder
            ' also counts.
            ' Mono ではプロセス名が mono になるため、exe 名で数える（IT2ProcessCtl.processCheck）
            retBool = (New IT2ProcessCtl.clsProcessCtl().processCheck( _
                System.Reflection.Assembly.GetExecutingAssembly.GetName.Name) > 1)
        Catch ex As System.InvalidOperationException
            ' If the process check raises InvalidOperationException, the result is no other copy,
            ' so startup continues.
            retBool = False
        End Try
        Return retBool
    End Function
    ''' <summary>
    '''     ドキュメントの時間更新を接収、プログラムを起動する
    ''' </summary>
    Private Function LPblnElapsed_STD(ByVal drTemp As DataRow) As Boolean
        Dim dsTemp As New DataSet
        Dim dt As DateTime = Now()

        ' The job is chosen by the row's FIL_ID. An ID not listed here does nothing.
        Select Case drTemp("FIL_ID")
            Case "TSYFMT"
                ' A single ClsPRISATRO099 is shared by the 021 and 022 objects. The ITCP
                ' configuration is loaded after it is created and before they are.
                Dim MyClsPrisatro099 As New ITCP.ClsPRISATRO099(Me.ITZ99Z)
                ITZ99Z.p_ITZ09E.GetConfFile("ITCP")
                Dim OBJ_CLSITC021 As New ITCP.ClsPRISATRO021(Me.ITZ99Z, MyClsPrisatro099)
                OBJ_CLSITC021.LP_CreateDataSet()
                Dim OBJ_CLSITC022 As New ITCP.ClsPRISATRO022(Me.ITZ99Z, MyClsPrisatro099)
                ' The 022 object takes the data set that 021 built and runs ControlProc in "FIXED"
                ' format with an empty rerun mode.
                OBJ_CLSITC022.dsTemp = OBJ_CLSITC021.dsTemp
                OBJ_CLSITC022.strFileID = "TSYFMT"
                OBJ_CLSITC022.strFormat = "FIXED"
                OBJ_CLSITC022.strReRunMode = String.Empty
                OBJ_CLSITC022.ControlProc()
                OBJ_CLSITC021 = Nothing
            Case "TJYFMT"
                If MyDeBugMode Then
                    MsgBox("受信処理開始")
                End If
                Dim MyClsIta099 As New ITAP.ClsITA099
                ' Chain mode 1 sets p_intDISP_Num to 1 before ClsITA011 is created from the same
                ' ClsITA099.
                Select Case Me.ITZ99Z.p_intChainMod
                    Case 1  '合計受注モード
                        MyClsIta099.p_intDISP_Num = 1
                End Select
                ' The receive runs only when the ITAP/ITA01 configuration loads. Otherwise the row
                ' ends quietly with no message.
                If Me.ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA01") = True Then
                    Dim objITA011 As New ITAP.ClsITA011(Me.ITZ99Z, MyClsIta099)
                    objITA011.outsideButtonClk()
                    If MyDeBugMode Then
                        MsgBox("受信処理終了")
                    End If
                    objITA011.Dispose()
                    MyClsIta099 = Nothing
                End If

            Case "TIYFMT"
                Select Case Me.ITZ99Z.p_intChainMod
                    ' TIYFMT does anything only in chain mode 6. In every other mode the row does
                    ' nothing.
                    Case 6
                        Dim Obj011 As New ITOPCP.ClsITOPCP011(Me.ITZ99Z)
                        Obj011.sche_dateGet()
                        Obj011.Dispose()
                End Select
            ' The 042 object fetches the data for the row's FIL_ID. On success 043 updates the
            ' store master, and a failed update shows message 91. A failed fetch shows message 91
            ' with the text from LPstrErr_Msg for the protocol held by the shared ClsITE099.
            Case "TMSFMT"
                Dim MyClsITE099 As New ITEP.ClsITE099
                ITZ99Z.p_ITZ09E.GetConfFile("ITEP")
                Dim OBJ_CLSITE042 As New ITEP.ClsITE042(Me.ITZ99Z, MyClsITE099)
                Dim OBJ_CLSITE043 As New ITEP.ClsITE043(Me.ITZ99Z, MyClsITE099)
                If OBJ_CLSITE042.ControlProc(drTemp("FIL_ID")) = True Then
                    If OBJ_CLSITE043.UpdateMSE() = False Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "店マスタ：更新に失敗しました。", Me.Text)
                    End If
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "店マスタ：" & LPstrErr_Msg(MyClsITE099.strProtocol), Me.Text)
                End If
                OBJ_CLSITE043 = Nothing
            ' Follows the same steps as TMSFMT but calls UpdateSHO, and its messages start with
            ' the product-master prefix.
            Case "TSHFMT"
                Dim MyClsITE099 As New ITEP.ClsITE099
                ITZ99Z.p_ITZ09E.GetConfFile("ITEP")
                Dim OBJ_CLSITE042 As New ITEP.ClsITE042(Me.ITZ99Z, MyClsITE099)
                Dim OBJ_CLSITE043 As New ITEP.ClsITE043(Me.ITZ99Z, MyClsITE099)

                If OBJ_CLSITE042.ControlProc(drTemp("FIL_ID")) = True Then

                    If OBJ_CLSITE043.UpdateSHO() = False Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "商品マスタ：更新に失敗しました。", Me.Text)
                    End If
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "商品マスタ：" & LPstrErr_Msg(MyClsITE099.strProtocol), Me.Text)
                End If
                OBJ_CLSITE043 = Nothing
        End Select
    End Function

    ''' <summary>
    ''' Runs one schedule row in "NSK" mode. A False return at the first failing step stops the
    ''' batch in ctlTimer_Elapsed. An unknown FIL_ID, or a case skipped because its configuration
    ''' did not load, still reaches the final Return True.
    ''' </summary>
    Private Function LPblnElapsed_NSD(ByVal drTemp As DataRow) As Boolean
        Dim dsWork As New DataSet
        Dim dt As DateTime = Now()

        Dim drEach() As DataRow
        Dim strScheduleErr As String = ""
        Dim MyClsITA091 As ITAP.ClsITA091

        ' The length of the "yyyy" text chooses how strNow is built. A four-digit year uses the
        ' format below directly. A shorter result goes through GetSeireki on "yyMMdd", takes six
        ' characters from position 3, formats them with EditDateSrash and then adds the time.
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            '西暦→和暦変換
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")
        Else
            ' The same text is later read back with CDate in LP_CreateDataSet_NSK, so it must stay
            ' a date form that CDate can parse.
            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        Select Case drTemp("FIL_ID")

            ' Send flow: 023 checks and inserts the data stamped with strNow. LP_CreateDataSet_NSK
            ' then selects the rows carrying that stamp, and 024 sends them. After the send, CMH
            ' and JYO_KBN are updated on success, or the inserted rows are deleted on failure. The
            ' proof list follows in both cases.
            Case "TSYFMT"

                Dim objPRISATRO499 As New ITCP.ClsPRISATRO099(Me.ITZ99Z)
                Dim objPRISATRO023 As ITCP.ClsPRISATRO023
                Dim objPRISATRO024 As ITCP.ClsPRISATRO024
                ' If the ITCP configuration or the data check fails, nothing is sent and the case
                ' ends without a False return.
                If ITZ99Z.p_ITZ09E.GetConfFile("ITCP") = True Then
                    objPRISATRO023 = New ITCP.ClsPRISATRO023(Me.ITZ99Z, objPRISATRO499)
                    If objPRISATRO023.LP_DataCheckProc() = True Then
                        ' The update time is stored before the insert, because
                        ' LP_CreateDataSet_NSK later selects rows by this exact value.
                        objPRISATRO023.p_STRUpdateTime = strNow
                        '更新処理
                        If objPRISATRO023.LPblnInsertDB() = False Then
                            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの更新に失敗しました", Me.Text)
                            Return False
                        End If


                        ' The selected rows go into the shared dsTemp, which is handed to the 024
                        ' object below.
                        Call LP_CreateDataSet_NSK(objPRISATRO023.p_STRUpdateTime)
                        objPRISATRO024 = New ITCP.ClsPRISATRO024(Me.ITZ99Z, objPRISATRO499, objPRISATRO023.p_STRUpdateTime)

                        objPRISATRO024.dsTemp = Me.dsTemp
                        objPRISATRO024.strFileID = "TSYFMT"
                        objPRISATRO024.strFormat = "FIXED"
                        objPRISATRO024.strReRunMode = String.Empty

                        ' When the send fails, the rows just inserted are deleted inside a
                        ' transaction. A failed delete is rolled back and returns False, while a
                        ' committed delete moves on to the proof list.
                        If objPRISATRO024.ControlProc() = False Then
                            '削除処理
                            Me.ITZ99Z.p_ITZ09D.BeginTrans()
                            If objPRISATRO023.LPblnDeleteDB() = True Then
                                Me.ITZ99Z.p_ITZ09D.CommitTrans()

                            Else
                                Me.ITZ99Z.p_ITZ09D.RollbackTrans()
                                Return False
                            End If
                        Else
                            ' Both updates after a successful send must succeed. Either failure
                            ' returns False and skips the proof list.
                            If objPRISATRO023.LPblnUpdCMH(objPRISATRO024) = False Then
                                Return False
                            End If

                            If objPRISATRO023.LP_UpdJYO_KBN() = False Then
                                Return False
                            End If

                        End If

                        Dim MyClsPRISATRO081 As New ITCP.ClsPRISATRO081(Me.ITZ99Z, objPRISATRO499)
                        ' The proof list is built whether or not the send succeeded. It prints only
                        ' when its rows could be read, and the issue time is stamped only after
                        ' printing succeeds.
                        Dim blnProof As Boolean = objPRISATRO023.LP_CreateDataSetProof(objPRISATRO023.LP_CreateSQLProof())
                        MyClsPRISATRO081.dsTemp = objPRISATRO023.dsTempProof
                        If Not blnProof Then
                            ' A proof whose rows could not be read is neither printed nor stamped.
                            MyClsPRISATRO081.Dispose()
                        ElseIf MyClsPRISATRO081.PrintReport() = False Then
                            MyClsPRISATRO081.Dispose()
                            Return False
                        Else
                            ' The issue time is stamped only after a successful print. A failed
                            ' stamp shows message 91 and stops the batch.
                            If objPRISATRO023.LPblnUpdSSH() = False Then
                                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "帳票発行日時の更新に失敗しました。", "出荷送信")
                                MyClsPRISATRO081.Dispose()
                                Return False
                            End If
                            MyClsPRISATRO081.Dispose()
                            MyClsPRISATRO081 = Nothing
                        End If
                    End If
                End If
                objPRISATRO023 = Nothing
                objPRISATRO024 = Nothing

            Case "TJYFMT"

                ' Receive flow: 012 downloads, and 014 imports the downloaded file under its CMH
                ' number. The reports follow only when the import found data and the ITA01
                ' configuration loads.
                Dim objITA099 As New ITAP.ClsITA099
                Dim objITA012 As ITAP.ClsITA012
                Dim wkClsITA014 As ITAP.ClsITA014
                If ITZ99Z.p_ITZ09E.GetConfFile("ITAP") = True Then
                    objITA012 = New ITAP.ClsITA012(Me.ITZ99Z, objITA099)
                    objITA012.strFileID = "TJYFMT"
                    objITA012.p_blnSaiJyushin = False
                    ' A failed download returns False, which stops the batch before anything is
                    ' imported.
                    If objITA012.BiginDownload = False Then
                        Return False
                    Else

                        wkClsITA014 = New ITAP.ClsITA014(Me.ITZ99Z, objITA099)
                        wkClsITA014.p_strFileID = "TJYFMT"
                        wkClsITA014.p_strFormat = "FIXED"
                        wkClsITA014.p_strFilePath = objITA012.strOutfileName
                        ' CInt throws when lngCMHNO is outside the Integer range. The exception
                        ' leaves this method and is rethrown by the timer handler.
                        wkClsITA014.p_intCMHNO = CInt(objITA012.lngCMHNO)
                        If wkClsITA014.ImportData(False) = False Then
                            Return False
                        End If

                        ' With no data imported, no report is built and the case ends with True.
                        If wkClsITA014.p_blnContainsData Then

                            '
                            '帳票出力
                            '　　帳票出力区切毎に宣言も必要（更新日付は絶対だから）
                            '
                            If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA01") = True Then

                                'プルーフリスト作成＆出力
                                If wkClsITA014.p_blnContainError _
                                    OrElse (ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkProof", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), drEach) _
                                        AndAlso (drEach(0)("VALUE") <> "FALSE")) Then

                                    ' Each report block puts a new DataSet in the field before its
                                    ' builder fills it. A block whose builder returns False prints
                                    ' nothing and goes on to the next block.
                                    dsTemp = Nothing
                                    dsTemp = New DataSet()

                                    If wkClsITA014.CreateDSProof(dsTemp) Then

                                        ' The argument chooses the report: 1 here, then 3 for the
                                        ' store picking list, 2 for the product picking list, 4
                                        ' for Nouhin and 5 for Buppin in the blocks below.
                                        MyClsITA091 = New ITAP.ClsITA091(Me.ITZ99Z, objITA099)
                                        MyClsITA091.dsTemp = Me.dsTemp
                                        If MyClsITA091.PrintReport(1) = False Then
                                            MyClsITA091.Dispose()
                                            Return False
                                        Else
                                            ' The key names which issue time is stamped: PROOF
                                            ' here, then MSE, SHO, DEN, NOUHIN and BUPPIN in the
                                            ' later blocks. Each stamp follows a successful print.
                                            If wkClsITA014.LPblnUpdDSH("PROOF") = False Then
                                                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "プルーフリスト発行日時の更新に失敗しました。", Me.Text)
                                                MyClsITA091.Dispose()
                                                Return False
                                            Else
                                                MyClsITA091.Dispose()
                                            End If
                                        End If

                                    End If

                                End If


                                If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkPicking_M", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), drEach) AndAlso (drEach(0)("VALUE") <> "FALSE") Then
                                    'ピッキングリスト作成＆出力（店別）
                                    dsTemp = Nothing
                                    dsTemp = New DataSet()

                                    If wkClsITA014.CreateDSPicking_M(dsTemp) Then

                                        ' MyClsITA091 is Nothing only if no earlier block in this
                                        ' call created it. Once one has, this block and the later
                                        ' ones put their data set on that same instance, which the
                                        ' earlier block created and disposed, and print again.
                                        If MyClsITA091 Is Nothing Then

                                            MyClsITA091 = New ITAP.ClsITA091(Me.ITZ99Z, objITA099)
                                            MyClsITA091.dsTemp = Me.dsTemp
                                            If MyClsITA091.PrintReport(3) = False Then
                                                MyClsITA091.Dispose()
                                                Return False
                                            Else
                                                If wkClsITA014.LPblnUpdDSH("MSE") = False Then
                                                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "店別ピッキング発行日時の更新に失敗しました。", Me.Text)
                                                    MyClsITA091.Dispose()
                                                    Return False
                                                Else
                                                    MyClsITA091.Dispose()
                                                End If
                                            End If

                                        Else

                                            ' This branch repeats the steps above without creating
                                            ' the report object.
                                            MyClsITA091.dsTemp = Me.dsTemp

                                            If MyClsITA091.PrintReport(3) = False Then
                                                MyClsITA091.Dispose()
                                                Return False
                                            Else
                                                If wkClsITA014.LPblnUpdDSH("MSE") = False Then
                                                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "店別納品明細書発行日時の更新に失敗しました。", Me.Text)
                                                    MyClsITA091.Dispose()
                                                    Return False
                                                Else
                                                    MyClsITA091.Dispose()
                                                End If
                                            End If

                                        End If


                                    End If

                                End If

                                ' The product picking list follows the same pattern as the store
                                ' list, with report 2 and key "SHO".
                                If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkPicking_S", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), drEach) AndAlso (drEach(0)("VALUE") <> "FALSE") Then

                                    'ピッキングリスト作成＆出力（商品別）
                                    dsTemp = Nothing
                                    dsTemp = New DataSet()

                                    If wkClsITA014.CreateDSPicking_S(dsTemp) Then

                                        If MyClsITA091 Is Nothing Then

                                            MyClsITA091 = New ITAP.ClsITA091(Me.ITZ99Z, objITA099)
                                            MyClsITA091.dsTemp = Me.dsTemp
                                            If MyClsITA091.PrintReport(2) = False Then
                                                MyClsITA091.Dispose()
                                                Return False
                                            Else
                                                If wkClsITA014.LPblnUpdDSH("SHO") = False Then
                                                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "商品別ピッキング発行日時の更新に失敗しました。", Me.Text)
                                                    MyClsITA091.Dispose()
                                                    Return False
                                                Else
                                                    MyClsITA091.Dispose()
                                                End If
                                            End If

                                        Else

                                            MyClsITA091.dsTemp = Me.dsTemp
                                            If MyClsITA091.PrintReport(2) = False Then
                                                MyClsITA091.Dispose()
                                                Return False
                                            Else
                                                If wkClsITA014.LPblnUpdDSH("SHO") = False Then
                                                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "商品別ピッキング発行日時の更新に失敗しました。", Me.Text)
                                                    MyClsITA091.Dispose()
                                                    Return False
                                                Else
                                                    MyClsITA091.Dispose()
                                                End If
                                            End If

                                        End If


                                    End If

                                End If


                                ' Slips use their own ClsITA052, created and disposed within this
                                ' block, and the "DEN" stamp.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkDenpyo", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), drEach) AndAlso (drEach(0)("VALUE") <> "FALSE") Then

                                    dsTemp = Nothing
                                    dsTemp = New DataSet()

                                    If wkClsITA014.CreateDSDenpyo(dsTemp) Then

                                        Dim wkClsITA052 As New ITAP.ClsITA052(Me.ITZ99Z, objITA099)
                                        wkClsITA052.dsTemp = Me.dsTemp
                                        If wkClsITA052.PrintReport = False Then
                                            wkClsITA052.Dispose()
                                            Return False
                                        Else
                                            If wkClsITA014.LPblnUpdDSH("DEN") = False Then
                                                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                                                wkClsITA052.Dispose()
                                                Return False
                                            Else
                                                wkClsITA052.Dispose()
                                            End If
                                        End If

                                    End If

                                End If

                                If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkNouhin", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), drEach) AndAlso (drEach(0)("VALUE") <> "FALSE") Then

                                    dsTemp = Nothing
                                    dsTemp = New DataSet()

                                    ' The builder returns a code. With 2 the batch stops. With 1
                                    ' nothing is printed or stamped and the next block runs. Any
                                    ' other value prints report 4.
                                    Dim intCreateDSRetCd As Integer = wkClsITA014.CreateDSNouhin_Buppin(dsTemp, "Nouhin")

                                    If intCreateDSRetCd = 2 Then
                                        'ｴﾗｰ発生
                                        Return False
                                    ElseIf intCreateDSRetCd <> 1 Then

                                        If MyClsITA091 Is Nothing Then

                                            MyClsITA091 = New ITAP.ClsITA091(Me.ITZ99Z, objITA099)

                                            MyClsITA091.dsTemp = Me.dsTemp
                                            If MyClsITA091.PrintReport(4) = False Then
                                                MyClsITA091.Dispose()
                                                Return False
                                            Else
                                                If wkClsITA014.LPblnUpdDSH("NOUHIN") = False Then
                                                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "納品明細書発行日時の更新に失敗しました。", Me.Text)
                                                    'VS2008対応
                                                    MyClsITA091.Dispose()
                                                    Return False
                                                Else
                                                    MyClsITA091.Dispose()
                                                End If
                                            End If

                                        Else

                                            MyClsITA091.dsTemp = Me.dsTemp
                                            If MyClsITA091.PrintReport(4) = False Then
                                                MyClsITA091.Dispose()
                                                Return False
                                            Else
                                                If wkClsITA014.LPblnUpdDSH("NOUHIN") = False Then
                                                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "納品明細書発行日時の更新に失敗しました。", Me.Text)
                                                    MyClsITA091.Dispose()
                                                    Return False
                                                Else
                                                    MyClsITA091.Dispose()
                                                End If
                                            End If

                                        End If

                                    End If

                                End If


                                If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkBuppin", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), drEach) AndAlso (drEach(0)("VALUE") <> "FALSE") Then

                                    dsTemp = Nothing
                                    dsTemp = New DataSet()

                                    ' Follows the Nouhin block but passes "Buppin", prints report
                                    ' 5 and stamps "BUPPIN".
                                    Dim intCreateDSRetCd As Integer = wkClsITA014.CreateDSNouhin_Buppin(dsTemp, "Buppin")

                                    If intCreateDSRetCd = 2 Then
                                        'ｴﾗｰ発生
                                        Return False
                                    ElseIf intCreateDSRetCd <> 1 Then

                                        If MyClsITA091 Is Nothing Then

                                            MyClsITA091 = New ITAP.ClsITA091(Me.ITZ99Z, objITA099)

                                            MyClsITA091.dsTemp = Me.dsTemp
                                            If MyClsITA091.PrintReport(5) = False Then
                                                MyClsITA091.Dispose()
                                                Return False
                                            Else
                                                If wkClsITA014.LPblnUpdDSH("BUPPIN") = False Then
                                                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "物品受領書発行日時の更新に失敗しました。", Me.Text)
                                                    'VS2008対応
                                                    MyClsITA091.Dispose()
                                                    Return False
                                                Else
                                                    MyClsITA091.Dispose()
                                                End If
                                            End If

                                        Else

                                            MyClsITA091.dsTemp = Me.dsTemp
                                            If MyClsITA091.PrintReport(5) = False Then
                                                MyClsITA091.Dispose()
                                                Return False
                                            Else
                                                If wkClsITA014.LPblnUpdDSH("BUPPIN") = False Then
                                                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "物品受領書発行日時の更新に失敗しました。", Me.Text)
                                                    MyClsITA091.Dispose()
                                                    Return False
                                                Else
                                                    MyClsITA091.Dispose()
                                                End If
                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    End If

                End If
                objITA012 = Nothing
                wkClsITA014 = Nothing


            Case "TIYFMT"

                ' Flow: both ITIP configurations must load, and AndAlso tries the second only
                ' after the first succeeds. Then 012 downloads and 013 imports the file. 011 and
                ' 013 receive the same strNow as their update time.
                Dim objITI099 As New ITIP.ClsITI099
                Dim objITI011 As ITIP.ClsITI011
                Dim objITI012 As ITIP.ClsITI012
                Dim wkClsITI013 As ITIP.ClsITI013
                If ITZ99Z.p_ITZ09E.GetConfFile("ITIP") = True AndAlso ITZ99Z.p_ITZ09E.GetConfFile("ITIP", "ITI01") = True Then
                    objITI011 = New ITIP.ClsITI011(Me.ITZ99Z, objITI099)
                    objITI012 = New ITIP.ClsITI012(Me.ITZ99Z, objITI099)
                    objITI012.strFileID = "TIYFMT"
                    objITI012.p_blnSaiJyushin = False

                    objITI011.p_STRUpdateYMD = strNow
                    ' A failed download returns False before anything is imported.
                    If objITI012.BiginDownload = False Then
                        Return False
                    Else

                        wkClsITI013 = New ITIP.ClsITI013(Me.ITZ99Z, objITI099)
                        wkClsITI013.p_STRUpdateTime = strNow
                        wkClsITI013.p_strFileID = "TIYFMT"
                        wkClsITI013.p_strFormat = "FIXED"
                        wkClsITI013.p_strFilePath = objITI012.strOutfileName
                        ' CInt throws when lngCMHNO is outside the Integer range, and the timer
                        ' handler rethrows the error.
                        wkClsITI013.p_intCMHNO = CInt(objITI012.lngCMHNO)
                        If wkClsITI013.ImportData() = False Then
                            Return False
                        End If

                        ' Both reports below are built only when the import found data.
                        If wkClsITI013.p_blnContainsData Then

                            '
                            '帳票出力
                            '　　帳票出力区切毎に宣言も必要（更新日付は絶対だから）
                            '
                            '●帳票出力処理①
                            If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITI011", "chkProof", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITI01"), drEach) AndAlso drEach(0)("VALUE") <> "FALSE" Then

                                dsTemp = Nothing
                                dsTemp = New DataSet

                                ' LPstrMakeSQL fills strSQL, and LPblnCreateDS receives it below.
                                ' The schema path is cleared so that an earlier value cannot pass
                                ' the empty check.
                                objITI011.LPstrMakeSQL()
                                objITI011.strSchemaPath = String.Empty

                                ' The schema file is the configured REPORT/RPTITI012/SCHEMA value
                                ' placed under p_strSchemaPath, which the timer set from DTDPATH.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITI012", "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drEach) Then
                                    If IsDBNull(drEach(0).Item("VALUE")) = False Then
                                        strScheduleErr = drEach(0).Item("VALUE")
                                        objITI011.strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strScheduleErr)
                                    End If
                                End If

                                ' Without a schema path the batch stops after message 4. A failed
                                ' data set build also stops it.
                                If objITI011.strSchemaPath = String.Empty Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                                    Return False
                                Else
                                    If objITI011.LPblnCreateDS(objITI011.strSQL) = False Then
                                        Return False
                                    End If
                                End If


                                objITI011.strReportPath = String.Empty
                                ' The report file is placed under p_strReportPath, the chain's
                                ' report folder. When none is configured, message 5 is shown and
                                ' the batch stops.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITI012", "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drEach) Then
                                    If IsDBNull(drEach(0).Item("VALUE")) = False Then
                                        strScheduleErr = drEach(0).Item("VALUE")
                                        objITI011.strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strScheduleErr)
                                    End If
                                End If

                                If objITI011.strReportPath = String.Empty Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                                    Return False
                                Else
                                    ' The report is prepared under the name RPTITI012 with the
                                    ' data set built by objITI011, and a failed print stops the
                                    ' batch.
                                    Dim objITZ014 As New ITZP.ClsITZ014(Me.ITZ99Z)
                                    objITZ014.PrepareReport(objITI011.strReportPath, "RPTITI012", objITI011.dsTemp)
                                    If objITZ014.PrintReport = False Then
                                        Return False
                                    End If
                                End If

                            End If


                            '●帳票出力処理②
                            If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITI011", "chkIsan", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITI01"), drEach) AndAlso drEach(0)("VALUE") <> "FALSE" Then


                                dsTemp = Nothing
                                dsTemp = New DataSet

                                ' This second report follows the same steps as the first but uses
                                ' the Isan query, the Isan data set and the RPTITI013 settings.
                                objITI011.LPstrMakeIsanSQL()
                                objITI011.strSchemaPath = String.Empty

                                ' The schema path comes from REPORT/RPTITI013/SCHEMA. A missing or
                                ' null value leaves it empty and stops the batch with message 4.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITI013", "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drEach) Then
                                    If IsDBNull(drEach(0).Item("VALUE")) = False Then
                                        strScheduleErr = drEach(0).Item("VALUE")
                                        objITI011.strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strScheduleErr)
                                    End If
                                End If

                                If objITI011.strSchemaPath = String.Empty Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                                    Return False
                                Else
                                    If objITI011.LPblnCreateIsanDS(objITI011.strSQL) = False Then
                                        Return False
                                    End If
                                End If

                                ' The report path comes from REPORT/RPTITI013/REPORT. A missing or
                                ' null value stops the batch with message 5.
                                objITI011.strReportPath = String.Empty
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITI013", "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drEach) Then
                                    If IsDBNull(drEach(0).Item("VALUE")) = False Then
                                        strScheduleErr = drEach(0).Item("VALUE")
                                        objITI011.strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strScheduleErr)
                                    End If
                                End If

                                If objITI011.strReportPath = String.Empty Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                                    Return False
                                Else
                                    Dim objITZ014 As New ITZP.ClsITZ014(Me.ITZ99Z)
                                    objITZ014.PrepareReport(objITI011.strReportPath, "RPTITI013", objITI011.dsTemp)
                                    If objITZ014.PrintReport = False Then
                                        Return False
                                    End If
                                End If

                            End If

                        End If

                    End If

                End If

                objITI012 = Nothing
                wkClsITI013 = Nothing

        End Select

        ' This return is reached when every step above succeeded or was skipped.
        Return True

    End Function

    ''' <summary>
    ''' Loads the rows just stamped for sending into dsTemp as table "ITTSSHMS". It joins ITTSSH
    ''' with ITTSSM and ITTSSS for the current chain and vendor.
    ''' </summary>
    Private Function LP_CreateDataSet_NSK(ByVal strDate As String) As String
        '
        '確定した後、出荷された状態のデータを抽出する
        '
        Dim strSQL As String

        ' The field gets a new DataSet before the query, so no earlier report's data carries over.
        Me.dsTemp = Nothing
        Me.dsTemp = New DataSet


        '出荷送信用データビュー
        strSQL = "SELECT "
        strSQL = strSQL & " ITTSSH.SSH_SYA_CD   AS SSH_SYA_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_BST_CD   AS SSH_BST_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSE_CD   AS SSH_MSE_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SEI_CD   AS SSH_SEI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TRI_CD   AS SSH_TRI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOU_DT   AS SSH_NOU_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DEN_NO   AS SSH_DEN_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_REN_NO   AS SSH_REN_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_CMH_NO   AS SSH_CMH_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DAT_KBN  AS SSH_DAT_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SOU_CD   AS SSH_SOU_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NYT_NO   AS SSH_NYT_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_GYO_MSG  AS SSH_GYO_MSG  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DAT_DT   AS SSH_DAT_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TCY_DT   AS SSH_TCY_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHU_DT   AS SSH_SHU_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_BUN_CD   AS SSH_BUN_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DEN_KBN  AS SSH_DEN_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_KTO_CD   AS SSH_KTO_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_URI_CD   AS SSH_URI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NBA_CD   AS SSH_NBA_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSG      AS SSH_MSG      " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TOK_KBN  AS SSH_TOK_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_KIK_CD   AS SSH_KIK_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_HAT_DT   AS SSH_HAT_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SYA_KANA AS SSH_SYA_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SYA_NM   AS SSH_SYA_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSE_KANA AS SSH_MSE_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSE_NM   AS SSH_MSE_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_HSI_CD   AS SSH_HSI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOS_CD   AS SSH_NOS_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SEI_KANA AS SSH_SEI_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SEI_NM   AS SSH_SEI_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOS_KANA AS SSH_NOS_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOS_NM   AS SSH_NOS_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_JCK_CD   AS SSH_JCK_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SSB_CD   AS SSH_SSB_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NTS_CD   AS SSH_NTS_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_KAG_NO   AS SSH_KAG_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_OKR_NO   AS SSH_OKR_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_USO_NM   AS SSH_USO_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_USO_REN  AS SSH_USO_REN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_BUT_MSG  AS SSH_BUT_MSG  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NDN_KBN  AS SSH_NDN_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_ROT_KBN  AS SSH_ROT_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NGK_GOU  AS SSH_NGK_GOU  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TNH_DT   AS SSH_TNH_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR1 AS SSH_FIL_CHR1 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR2 AS SSH_FIL_CHR2 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR3 AS SSH_FIL_CHR3 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR4 AS SSH_FIL_CHR4 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR5 AS SSH_FIL_CHR5 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM1 AS SSH_FIL_NUM1 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM2 AS SSH_FIL_NUM2 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM3 AS SSH_FIL_NUM3 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM4 AS SSH_FIL_NUM4 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM5 AS SSH_FIL_NUM5 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_STS_DT   AS SSH_STS_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_PRF_DT   AS SSH_PRF_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHH_DT   AS SSH_SHH_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SJN_DT   AS SSH_SJN_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHO_KBN  AS SSH_SHO_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHS_DT   AS SSH_SHS_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_GYO_NO   AS SSM_GYO_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_CMH_NO   AS SSM_CMH_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_MHD_NO   AS SSM_MHD_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_ITF_CD   AS SSM_ITF_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_JAN_CD   AS SSM_JAN_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_KJN_CD   AS SSM_KJN_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HSH_CD   AS SSM_HSH_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_CD   AS SSM_SHO_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_KANA AS SSM_SHO_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_NM   AS SSM_SHO_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SIZ_CD   AS SSM_SIZ_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_IRO_CD   AS SSM_IRO_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SIZ_KANA AS SSM_SIZ_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_IRO_KANA AS SSM_IRO_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SU       AS SSM_SU       " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HTN_SU   AS SSM_HTN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HTN_KBN  AS SSM_HTN_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_IRISU    AS SSM_IRISU    " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_SU   AS SSM_TEI_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_TAN  AS SSM_TEI_TAN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_GNK  AS SSM_TEI_GNK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_BIK  AS SSM_TEI_BIK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_BAN_SU   AS SSM_BAN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GEN  AS SSM_SEI_GEN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_GEN_TAN  AS SSM_GEN_TAN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_BAI_TAN  AS SSM_BAI_TAN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GAK  AS SSM_SEI_GAK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_GEN_GAK  AS SSM_GEN_GAK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_BAI_GAK  AS SSM_BAI_GAK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_LOT_NO   AS SSM_LOT_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SBR_CD   AS SSM_SBR_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_PAR_MSU  AS SSM_PAR_MSU  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_PAR_DSU  AS SSM_PAR_DSU  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_KPN_SU   AS SSM_KPN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_KPN_RYU  AS SSM_KPN_RYU  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR1 AS SSM_FIL_CHR1 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR2 AS SSM_FIL_CHR2 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR3 AS SSM_FIL_CHR3 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR4 AS SSM_FIL_CHR4 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR5 AS SSM_FIL_CHR5 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM1 AS SSM_FIL_NUM1 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM2 AS SSM_FIL_NUM2 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM3 AS SSM_FIL_NUM3 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM4 AS SSM_FIL_NUM4 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM5 AS SSM_FIL_NUM5 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_STS_DT   AS SSM_STS_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_DT   AS SSM_SEI_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_DT   AS SSM_SHO_DT   " & vbCrLf
        ' Two columns are renamed: SSM_HTK_KBN is read as SSM_HUT_KBN and SSM_HDK_KBN as
        ' SSM_HID_KBN. Consumers must use the alias names.
        strSQL = strSQL & ",ITTSSM.SSM_HTK_KBN  AS SSM_HUT_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HDK_KBN  AS SSM_HID_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_USE_DT   AS SSM_USE_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GYO  AS SSM_SEI_GYO  " & vbCrLf
        ' The ITTSSS columns come from the second join and are null for detail lines without a
        ' matching ITTSSS row.
        strSQL = strSQL & ",ITTSSS.SSS_SEI_GYO  AS SSS_SEI_GYO  " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_SEI_DT   AS SSS_SEI_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_SHO_DT   AS SSS_SHO_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_STN_SU   AS SSS_STN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_SU       AS SSS_SU       " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR1 AS SSS_FIL_CHR1 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR2 AS SSS_FIL_CHR2 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR3 AS SSS_FIL_CHR3 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR4 AS SSS_FIL_CHR4 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR5 AS SSS_FIL_CHR5 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM1 AS SSS_FIL_NUM1 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM2 AS SSS_FIL_NUM2 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM3 AS SSS_FIL_NUM3 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM4 AS SSS_FIL_NUM4 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM5 AS SSS_FIL_NUM5 " & vbCrLf
        ' The first join is in parentheses so the second LEFT JOIN applies to its result. A header
        ' without detail lines still gives one row, with null ITTSSM and ITTSSS columns.
        strSQL = strSQL & " FROM ( ITTSSH " & vbCrLf
        strSQL = strSQL & " LEFT JOIN ITTSSM " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO)) " & vbCrLf
        ' ITTSSS is matched on the ITTSSM keys plus the line number. A detail line with several
        ' ITTSSS rows appears once for each of them.
        strSQL = strSQL & " LEFT JOIN ITTSSS " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSS.SSS_SYA_CD = ITTSSM.SSM_SYA_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_BST_CD = ITTSSM.SSM_BST_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_MSE_CD = ITTSSM.SSM_MSE_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_SEI_CD = ITTSSM.SSM_SEI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_TRI_CD = ITTSSM.SSM_TRI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_NOU_DT = ITTSSM.SSM_NOU_DT)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_DEN_NO = ITTSSM.SSM_DEN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_REN_NO = ITTSSM.SSM_REN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_GYO_NO = ITTSSM.SSM_GYO_NO)  " & vbCrLf
        ' Quotes in the codes are doubled, as in the other queries, so they stay inside the
        ' literals.
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & Replace(Me.ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & Replace(Me.ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Only rows whose send time matches strDate to the second are selected. strDate is parsed
        ' with CDate and formatted again, so both sides are compared as the same "yyyy/MM/dd
        ' HH:mm:ss" text.
        strSQL = strSQL & " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(strDate), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        ' Rows whose delete flag is not 0 are left out.
        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf

        ' The sort follows the join keys and then the line and SEI_GYO numbers, so each slip's
        ' rows come back in order.
        strSQL = strSQL & " ORDER BY ITTSSH.SSH_SYA_CD "
        strSQL = strSQL & "         ,ITTSSH.SSH_BST_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_MSE_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_SEI_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_TRI_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_NOU_DT"
        strSQL = strSQL & "         ,ITTSSH.SSH_DEN_NO"
        strSQL = strSQL & "         ,ITTSSH.SSH_REN_NO"
        strSQL = strSQL & "         ,ITTSSM.SSM_GYO_NO"
        strSQL = strSQL & "         ,ITTSSS.SSS_SEI_GYO"

        Me.dsTemp = Nothing

        ' The field is Nothing when this call starts, so the data set that comes back is the one
        ' OpenDataSet supplies.
        Me.ITZ99Z.p_ITZ09D.OpenDataSet(Me.dsTemp, "ITTSSHMS", strSQL)


    End Function
#End Region

End Class
