' Provides a maintenance screen for the Access (.mdb) databases under Info.DIR_MDB, with two
' actions: compaction on demand, and deletion of rows older than a retention period followed by
' compaction. Both actions call Info.DBECTL.AllEngineStop or stop engines themselves, close the
' shared history database before touching files, and reopen it in a Finally block. Deletion reads
' per-table rules from the DATADEL table of the system configuration XML, builds one DELETE per
' rule with makeSQL and runs it on that rule's engine. For two chain modes it also deletes dated
' data files on disk. Before compaction each database is copied to a .backup file; before deletion
' the whole mdb folder is copied to a timestamped backup folder.
Imports System.ComponentModel
Imports System.IO
Imports IT2logger

Public Class frmDBMaintenance

#Region "変数定義"
    ''' <summary>
    ''' Shared session object received by the constructor; supplies directories, chain and user
    ''' codes, the engine controller and the history log used by every routine here.
    ''' </summary>
    Private Info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Screen controller built in OnLoad from the display XML; supplies the window title and the
    ''' OEM styling.
    ''' </summary>
    Private scr As GarleDex.clsScreenCtl
    ''' <summary>
    ''' Reader for the GN_DBMaintenance XML, created in OnLoad.
    ''' </summary>
    Private gnrl As WeldeVio.clsGeneralXml
    ''' <summary>
    ''' Reader for the environment-definition XML; ReadEnvironFile takes the default retention term
    ''' from it.
    ''' </summary>
    Private gnrl2 As WeldeVio.clsGeneralXml
    Private log As IT2logger.clsLogger
    Private Const DISPLAY_ID As String = "DISP_FrmDBMaintenance"
    Private Const GN_XMLID As String = "GN_DBMaintenance"
    Private Const GN_XMLID2 As String = "GN_EnvDefinitMaintenance"
    ''' <summary>
    ''' Caption for message boxes; OnLoad replaces it with the title read from the display XML.
    ''' </summary>
    Private DISPLAY_NAME As String = "FrmDBMaintenance"
    Private CompactFlg As Boolean = False                               '最適化処理中（TRUE:処理中）

    ''' <summary>
    ''' Table names, compared with the second column of each DATADEL row, whose deletion cutoff is
    ''' held to no later than three months ago so that their recent rows are always kept.
    ''' </summary>
    Private Const COMMUNICATION_HISTORY As String = "COMMUNICATION_HISTORY"
    Private Const INOUT_HISTORY As String = "INOUT_HISTORY"
    Private Const PROC_HISTORY As String = "PROC_HISTORY"

#End Region

#Region "初期化処理"
    ''' <summary>
    ''' 起動時の初期処理.
    ''' </summary>
    ''' <remarks>※画面仕様書 I 17-16 起動手順「4」に対応</remarks>
    Public Sub New()
        MyBase.New()
        '
        ' この呼び出しは Windows フォーム デザイナで必要です。
        '
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Only this constructor sets Info and the logger, and OnLoad, the delete routines and the
    ''' compact routines all dereference Info.
    ''' </summary>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()
        'フォームデザイナで生成した（InitializeComponentの）後に必要な初期処理を書く
        InitializeComponent()

        Info = prmInfo

        log = New IT2logger.clsLogger()

    End Sub

    ''' <summary>
    ''' 起動時の初期処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>※画面仕様書 I 17-16 起動手順「6，7」に対応</remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            MyBase.OnLoad(e)

            ' The screen controller and both XML readers are built before ReadEnvironFile runs,
            ' because it reads through gnrl2.
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            gnrl = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, GN_XMLID & ".xml"))
            gnrl2 = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, GN_XMLID2 & ".xml"))
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))   '画面初期処理

            ' OEM flag 1 swaps the icon, background and tab styling and moves the toolbar onto the
            ' OEM image list.
            If Info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.TabPage1, Me.TabPage3)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            Me.Text = scr.getMyTitle
            DISPLAY_NAME = Me.Text

            ' When the environment file cannot be read the form stays open, but the screen start
            ' is not written to the history.
            If ReadEnvironFile() = False Then
                Exit Sub
            End If

            Info.setProcHistory("ﾃﾞｰﾀﾍﾞｰｽﾒﾝﾃﾅﾝｽ", "画面開始", 0)
            Me.Refresh()

        Catch ex As Exception
            ' Any failure while building the screen is shown with its stack trace, recorded with
            ' level 9, and the form disposes itself.
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace,
                    MsgBoxStyle.Exclamation, "ﾃﾞｰﾀﾍﾞｰｽﾒﾝﾃﾅﾝｽ")
            Info.setProcHistory("ﾃﾞｰﾀﾍﾞｰｽﾒﾝﾃﾅﾝｽ", "画面作成エラー", 9)
            Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' 終了時処理（画面が閉じる前に行う処理）
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        '終了履歴登録
        Info.setProcHistory("ﾃﾞｰﾀﾍﾞｰｽﾒﾝﾃﾅﾝｽ", "画面終了", 0)

    End Sub

    ''' <summary>
    ''' 終了時処理（画面が閉じられた後に行う処理）
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Disposes the form once closing has completed.
        MyBase.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' ツールバーボタン制御
    ''' （閉じるのみ）　
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' The toolbar has only a close action, so any button click closes the form.
        Try
            Me.Close()      '画面を閉じる
        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbNewLine &
                    ex.StackTrace.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 最適化処理開始ボタンイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnOptimization_Click(sender As System.Object, e As System.EventArgs) Handles btnOptimization.Click

        Try
            '最適化は150秒ほどかかる
            '補足：パーセントでの最大値はデフォルト100だが、120を超えても描画は変化なしの状態なのと、秒数150に合わせて適切に描画されるよう最大値下記値に設定
            Me.ctlProgressBar.Maximum = 150

            ' Only a Yes answer continues; No leaves the screen unchanged.
            If MsgBox("データ量により、最適化に時間がかかる恐れがあります。" & vbCrLf &
                        "最適化前にはデータの退避を行うことをおすすめします。" & vbCrLf &
                        "最適化を実行しますか。", vbYesNo + Microsoft.VisualBasic.MsgBoxStyle.Information, "最適化の実行確認") = MsgBoxResult.Yes Then

                Info.setProcHistory("ﾃﾞｰﾀﾍﾞｰｽﾒﾝﾃﾅﾝｽ", "最適化処理実行", 0)

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                'MDBファイル取得
                Dim aryMDB As String() = Get_MDBFile(0)
                ' Get_MDBFile returns Nothing both when no database exists and when listing fails,
                ' so both cases end up at this message.
                If IsNothing(aryMDB) OrElse aryMDB.Length = 0 Then
                    MsgBox("最適化対象のファイルが見つかりません", MsgBoxStyle.Information, "最適化処理")
                Else
                    ' CompactMDB first adds 5 to the bar, then 5 per file during backup and 30 per
                    ' file during compaction; for two files that totals 75 of 150, so the bar is
                    ' set full on success.
                    If CompactMDB(aryMDB) = False Then
                        MsgBox("最適化中にエラーが発生しました。", MsgBoxStyle.Critical, "最適化処理")
                    Else
                        ' The cursor is restored before the completion message so the dialog does
                        ' not show a wait cursor; the Finally restores it on every other path.
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        Me.ctlProgressBar.Value = 150
                        MsgBox("最適化が完了しました", MsgBoxStyle.Information, "最適化処理")
                    End If
                End If

            Else
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbNewLine &
                    ex.StackTrace.ToString, MsgBoxStyle.Critical, "最適化処理")
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' MDBの最適化
    ''' </summary>
    ''' <param name="prmMDB"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CompactMDB(ByVal prmMDB() As String) As Boolean

        ' Each file is compacted into a .tmp sibling, the .tmp is opened with OleDb to prove it is
        ' a readable database, then the original is deleted and the .tmp renamed into its place.
        ' Any step that fails shows a message and returns False. Files already processed stay
        ' compacted, later ones are untouched, and the .backup copies made first remain. The
        ' Finally reopens the history database on every exit, early returns included.
        Try
            'Localhostアクセスの上で実行できる
            Dim obj As New JRO.JetEngine
            Me.ctlProgressBar.Value = 0

            'MDBへアクセスしている可能性のあるエンジンを停止する
            Me.ctlProgressBar.Increment(5)

            ' Compaction needs the source file with no open connections, so engines and the shared
            ' history database are closed before any file is copied or compacted.
            Info.DBECTL.AllEngineStop()

            '共通履歴DBを先にクローズ
            Info.setHistoryDBClose()

            ' The backup of all files runs before any file is compacted; one failed copy aborts
            ' with nothing compacted.
            If MDBBackup(prmMDB) = False Then
                MsgBox("最適化前バックアップ処理でエラーが発生しました", MsgBoxStyle.Critical, "最適化処理")
                Return False
            End If

            If prmMDB.Length > 0 Then
                For ii As Integer = 0 To prmMDB.Length - 1

                    ' A new JetEngine instance is created for each file.
                    If IsNothing(obj) Then
                        obj = New JRO.JetEngine
                    Else
                        obj = Nothing
                        obj = New JRO.JetEngine
                    End If

                    Dim m_ConStringBase As String        '最適化対象（現在）
                    Dim m_ConStringComp As String        '最適化対象（更新後）
                    Dim strMDBFile As String
                    Dim strTMPFile As String

                    ' Get_MDBFile returns full paths, and Path.Combine returns a rooted second
                    ' argument unchanged, so strMDBFile is that same path.
                    strMDBFile = System.IO.Path.Combine(Info.DIR_MDB, prmMDB(ii))
                    strTMPFile = System.IO.Path.ChangeExtension(strMDBFile, ".tmp")
                    ' A .tmp left by an earlier run is removed first, because CompactDatabase will
                    ' not write over an existing destination file.
                    If System.IO.File.Exists(strTMPFile) Then System.IO.File.Delete(strTMPFile)
                    m_ConStringBase = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMDBFile
                    m_ConStringComp = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strTMPFile

                    '最適化処理実行
                    Try
                        log.INFO("<<最適化処理の開始>> " & strMDBFile)
                        obj.CompactDatabase(m_ConStringBase, m_ConStringComp)
                        Me.ctlProgressBar.Increment(10)
                    Catch ex As Exception
                        MsgBox("最適化処理エラー" & vbNewLine & ex.Message.ToString & vbNewLine &
                                ex.StackTrace.ToString, MsgBoxStyle.Critical, "最適化処理")
                        Return False
                    End Try

                    Try
                        '最適化されたファイルのコネクションを開く
                        Dim tmp_cn As OleDbConnection = New OleDbConnection(m_ConStringComp)
                        ' Opening and closing the compacted copy is the only check made before the
                        ' original is deleted.
                        tmp_cn.Open()
                        tmp_cn.Close()
                        Me.ctlProgressBar.Increment(10)
                    Catch ex As Exception
                        MsgBox("最適化ファイルが開けません" & vbNewLine & ex.Message.ToString & vbNewLine &
                                ex.StackTrace.ToString, MsgBoxStyle.Critical, "最適化処理")
                        Return False
                    End Try

                    Try
                        'チェックできたら、ファイルを入れ替え
                        System.IO.File.Delete(strMDBFile)
                        ' Between Delete and Move the database exists only as the .tmp file; if
                        ' Move fails, the .tmp and the .backup copy are what remain.
                        System.IO.File.Move(strTMPFile, strMDBFile)
                        Me.ctlProgressBar.Increment(10)
                    Catch ex As Exception
                        MsgBox(ex.Message.ToString & vbNewLine &
                                ex.StackTrace.ToString, MsgBoxStyle.Critical, "最適化処理")
                        Return False
                    End Try

                Next
            End If
            obj = Nothing
            Return True

        Catch ex As Exception
            ' Exceptions outside the inner Try blocks reach no Return statement, so the function
            ' returns its default value, False.
            MsgBox(ex.Message.ToString & vbNewLine &
                    ex.StackTrace.ToString, MsgBoxStyle.Critical, "最適化処理")
        Finally
            Info.setHistoryDBOpen()

        End Try
    End Function

    ''' <summary>
    ''' データ整理処理実行.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>※画面仕様書 I 17-16 起動手順「7」に対応</remarks>
    Private Sub btnDataDel_Click(sender As System.Object, e As System.EventArgs) Handles btnDataDel.Click

        ' Retention term in months, taken raw from the text box; only a blank value is rejected
        ' here, and any other text goes to DataArrange as it is.
        Dim SaveType As String
        SaveType = Me.txtSaveTerm.Text.Trim
        If SaveType = String.Empty Then
            MsgBox("保有期間が設定されていません", MsgBoxStyle.Critical, "データ整理")
            Exit Sub
        End If

        Dim Result As Windows.Forms.DialogResult

        ' A term of "0" gets its own confirmation because the cutoff becomes the current moment,
        ' which removes everything older than now.
        If SaveType = "0" Then
            Result = MsgBox("本日より以前に受信又は作成されたデータを削除しますが、よろしいですか？", vbYesNo + MsgBoxStyle.Question, DISPLAY_NAME)
        Else
            Result = MsgBox("保有期間 " & SaveType & " ヶ月でデータ整理を開始しますが、よろしいですか？", vbYesNo + MsgBoxStyle.Question, DISPLAY_NAME)
        End If

        ' Only an explicit No cancels; the MsgBox result is compared with DialogResult.No, which
        ' has the same numeric value as MsgBoxResult.No.
        If Result = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Info.setProcHistory("ﾃﾞｰﾀﾍﾞｰｽﾒﾝﾃﾅﾝｽ", "データ整理実行" & " [" & SaveType & "]", 0)

        ' blnUser True restricts every DELETE to the current user code as well as the chain code,
        ' and BackupFlag defaults to True, so the mdb folder is backed up first.
        If DataArrange(SaveType, True) = True Then
            MsgBox("データ整理が完了しました。", MsgBoxStyle.Information, DISPLAY_NAME)
            Info.setProcHistory("ﾃﾞｰﾀﾍﾞｰｽﾒﾝﾃﾅﾝｽ", "データ整理実行完了", 0)
        Else
            MsgBox("データ整理中に重大なエラーが発生しました" & vbNewLine & _
                    "このままの状態で、サポート窓口までご連絡をお願いします", MsgBoxStyle.Critical, DISPLAY_NAME)
            Info.setProcHistory("ﾃﾞｰﾀﾍﾞｰｽﾒﾝﾃﾅﾝｽ", "データ整理実行中に重大なエラーが発生したため、処理を中断しました", 0)
        End If

    End Sub

    ''' <summary>
    ''' 日付に設定されている日数前以前のデータ削除処理.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>※画面仕様書 I 17-16 起動手順「7」に対応</remarks>
    Public Function DataArrange(ByVal prmSaveNum As String, ByVal blnUser As Boolean, Optional ByVal AutoDeleteFlag As Boolean = False, Optional ByVal BackupFlag As Boolean = True) As Boolean
        ' History1 is the label written with every history record of the run; AutoDeleteFlag
        ' changes only this label.
        Dim History1 As String = "環境定義/ﾃﾞｰﾀﾍﾞｰｽﾒﾝﾃﾅﾝｽ"
        If AutoDeleteFlag = True Then
            History1 = "自動データ削除処理"
        End If

        ' Order of steps: optional folder backup, cutoff calculation, reading the DATADEL rules
        ' sorted by engine, closing the history database, one DELETE per rule, mode-specific file
        ' deletion, and finally compaction. Any failure shows a message and returns False. Rows
        ' deleted by earlier rules stay deleted. The Finally closes and reopens the history
        ' database whatever the outcome.
        Try
            Dim tmpData As New DataSet
            Dim defData As DataRow()
            Dim tmpCnt As Integer
            Dim tmpSQL As String
            Dim datDataSave As Date
            Dim datDataSaveString As String

            Dim Engine As ZenmeRa.clsBaseEngine
            Dim OldEngine As String

            ' No counts rules since the engine last changed; StartFlg 1 means this routine started
            ' the current engine and must stop it again.
            Dim No As Integer = 0
            Dim StartFlg As Integer = 0

            'データ整理前のバックアップ
            If BackupFlag = True Then
                ' getMDBBackup copies the whole mdb folder; when BackupFlag is False no backup is
                ' made before deletion.
                Info.setProcHistory(History1, "データ整理実行前バックアップ処理開始", 0)
                Dim arrMDB As String() = Get_MDBFile(0)
                If getMDBBackup() = False Then  '実施形態が変わったので,MDBBackupに数値は必要ない
                    MsgBox("データ整理前バックアップ処理でエラーが発生しました", MsgBoxStyle.Critical, "データ整理")
                    Info.setProcHistory(History1, "データ整理実行前バックアップ処理でエラーが発生しました", 0)
                    Return False
                End If
                Info.setProcHistory(History1, "データ整理実行前バックアップ処理完了", 0)
            End If

            ' 削除期間が '3' の場合、現在から保持期間を減算して
            ' 日付以前のデーターを削除対象とする
            Dim strDataSaveNum As String = "-" & prmSaveNum
            Dim dtmTerm As DateInterval = DateInterval.Month
            Dim dtmNow As Date = Now
            ' Worked example: prmSaveNum "3" becomes "-3", Val gives -3, and DateAdd moves Now
            ' back three calendar months, keeping the time of day.
            Dim dblSaveNum As Double = Val(strDataSaveNum)

            ' The string is compared numerically here, so a term of "0" takes the current moment
            ' itself as the cutoff.
            If prmSaveNum = 0 Then
                datDataSave = dtmNow
            Else
                datDataSave = DateAdd(dtmTerm, dblSaveNum, dtmNow)
            End If

            ' The fixed-width "yyyy/MM/dd HH:mm:ss" form lets the history cutoff below be compared
            ' as plain strings, which order the same way the dates do.
            If Format(datDataSave, "yyyy").Length >= 4 Then
                datDataSaveString = Format(datDataSave, "yyyy/MM/dd HH:mm:ss")
            End If

            '履歴系は3か月とする
            Dim STR_HISTORY_DEL_TERM As String = Format(Date.Now.AddMonths(-3), "yyyy/MM/dd HH:mm:ss")

            Try
                ' The system configuration file named by Info.SYSCONF_FILE is loaded whole into a
                ' DataSet; a read failure ends the run before any engine is touched.
                tmpData.ReadXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, Info.SYSCONF_FILE))
            Catch ex As Exception
                MsgBox("システムファイル読込エラー" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString)
                Info.setProcHistory(History1, "データ整理実行中にエラーが発生しました（システムファイル読込エラー）", 0)
                Return False
            End Try

            Try
                ' An empty filter selects every DATADEL row, sorted by ENGINE_NAME, so each
                ' engine's rules are contiguous and each engine is started and stopped at most
                ' once per run. A missing DATADEL table throws here and is reported as an
                ' undefined rule set.
                defData = tmpData.Tables("DATADEL").Select("", "ENGINE_NAME")
            Catch ex As Exception
                MsgBox("データ整理の定義がされていません", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Info.setProcHistory(History1, "データ整理実行中にエラーが発生しました（データ整理の定義がされていません）", 0)
                Return False
            End Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            '共通以外のDBは-切断必須
            Info.setHistoryDBClose()                '---JET4TMPデータベースは処理中にCloseしておかないとエラーになる（偶発的に発生する）

            ' Each rule either deletes successfully or ends the whole run; no rule is skipped.
            For tmpCnt = 0 To defData.Length - 1
                Dim NewEngine As String = defData(tmpCnt).Item("ENGINE_NAME")
                Dim strSql As String
                No = No + 1        'データ整理設定（カウンタ）

                '停止されていたら起動する
                If NewEngine <> OldEngine Then                  '前のエンジンと異なっていたら
                    ' On an engine change the previous engine is stopped only if this routine
                    ' started it. OldEngine starts as Nothing, so the first row always enters this
                    ' block.
                    If No > 1 Then                              'カウンタが1以上の場合
                        No = 1
                        If StartFlg = 1 Then                    '1回目エンジン起動の場合
                            StartFlg = 0
                            Engine.engineStop()
                        End If
                    End If

                    Engine = Info.DBECTL.getEngine(NewEngine)
                    If Not IsNothing(Engine) Then
                        ' An engine that is already running is used as is and left running
                        ' afterwards; only an engine started here has StartFlg set.
                        If (No = 1) AndAlso (Engine.engineStatus() = False) Then
                            StartFlg = 1
                            If Engine.engineStart(True) = False Then
                                MsgBox("削除対象ファイルの起動エラー" & Engine.ERR_MSG, MsgBoxStyle.Critical, DISPLAY_NAME)
                                Return False
                            End If
                        End If
                    Else
                        MsgBox("削除定義設定に不備があります(ENGINE_NAME)", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                        Return False
                    End If
                End If

                ' For the three history tables the cutoff is the earlier of the user cutoff and
                ' three months ago. Term 0 gives a cutoff of now, which is later, so three months
                ' ago is used. Term 6 gives a cutoff six months back, which is earlier, so it is
                ' used as is.
                If defData(tmpCnt).ItemArray(1).ToString = COMMUNICATION_HISTORY Or defData(tmpCnt).ItemArray(1).ToString = INOUT_HISTORY Or defData(tmpCnt).ItemArray(1).ToString = PROC_HISTORY Then
                    '履歴系は期間が異なる
                    '3か月前の末日まで消す
                    If datDataSaveString > STR_HISTORY_DEL_TERM Then
                        strSql = makeSQL(Engine, defData(tmpCnt), STR_HISTORY_DEL_TERM, blnUser)
                    Else
                        strSql = makeSQL(Engine, defData(tmpCnt), datDataSaveString, blnUser)
                    End If

                Else
                    strSql = makeSQL(Engine, defData(tmpCnt), datDataSaveString, blnUser)
                End If

                ' An empty string means makeSQL rejected the rule, which ends the run as a
                ' definition defect.
                If strSql <> String.Empty Then
                    Try
                        tmpSQL = strSql
                        ' Any nonzero result from executeSQL is treated as failure; the engine is
                        ' stopped if this routine started it.
                        If Engine.executeSQL(tmpSQL) <> 0 Then
                            MsgBox("データ整理実行エラー" & vbNewLine & Engine.ERR_MSG, MsgBoxStyle.Critical, DISPLAY_NAME)
                            Info.setProcHistory(History1, "データ整理実行中にエラーが発生しました（データ整理実行エラー）", 0)
                            If StartFlg = 1 Then
                                Engine.engineStop()
                            End If
                            Return False
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message.ToString & vbNewLine & ex.StackTrace.ToString)
                        Return False
                    End Try
                Else
                    MsgBox("削除定義設定に不備があります(項目不備)", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Info.setProcHistory(History1, "データ整理実行中にエラーが発生しました（削除定義設定に不備があります(項目不備)）", 0)
                    If StartFlg = 1 Then
                        Engine.engineStop()
                    End If
                    Return False
                End If
                ' OldEngine is updated only after a rule has run, so the next row compares against
                ' the engine just used.
                OldEngine = NewEngine
            Next tmpCnt
            '最後にエンジン停止（必ず停止する）
            If StartFlg = 1 Then
                StartFlg = 0
                Engine.engineStop()
            End If

            ' The file cleanups use datDataSave, the user cutoff, not the three-month history
            ' cutoff.
            If Info.CHAIN_MODE = "14003" Then

                'FAX取込データについて
                Dim strCamtDataDirPath As String = System.IO.Path.Combine(Info.DIR_WK, "CamtData")
                If System.IO.Directory.Exists(strCamtDataDirPath) = True Then
                    ' A False result here does not fail the run, but an exception rethrown by
                    ' CamtDataFileDel reaches the outer Catch and does.
                    If CamtDataFileDel(datDataSave) = False Then
                        '内部で削除失敗の場合、画面メッセージ通知
                        '処理は中断しないので、特に戻り値見る必要わない
                    End If
                End If

            ElseIf Info.CHAIN_MODE = "99901" Then
                'PSTN保存データ削除
                If deletePSTNSaveFile(datDataSave) = False Then
                    ' A PSTN file that cannot be deleted fails the run, although the database rows
                    ' and files removed so far stay removed.
                    Return False
                End If
            End If

            '更新されたMDBの最適化
            Dim aryMDB As String() = Get_MDBFile(0)
            ' The compaction result is ignored, so the run is reported as successful even if
            ' compaction stops partway.
            If IsNothing(aryMDB) OrElse aryMDB.Length = 0 Then
            Else
                '最適化
                CompactMDBForDataDel(aryMDB)
            End If


            Return True


        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbNewLine & _
                    ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Info.setProcHistory(History1, "データ整理実行中にエラーが発生しました（想定外エラー）", 0)
            Return False
        Finally
            '複数プロセスから同時に再構築のエラーが出るのを防止する
            Info.setHistoryDBClose()
            ' Reopening runs on success and on every failure path, including the early Return
            ' False statements.
            Info.setHistoryDBOpen()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' FAX取込データ削除処理（支払通知データ）
    ''' </summary>
    ''' <param name="datDataSave"></param>
    ''' <remarks></remarks>
    Private Function CamtDataFileDel(ByVal datDataSave As Date) As Boolean
        ' Files are collected first and deleted afterwards, so a failure while listing the folder
        ' deletes nothing.
        Try
            Dim strDirPath As String = System.IO.Path.Combine(Info.DIR_WK, "CamtData")
            Dim strFileName As String = String.Empty            '削除対象ファイル名
            Dim datTargetDataDate As Date = Date.MinValue       '削除対象ファイルの日付 
            Dim arrDelFile As New Collections.ArrayList         '削除ファイル配列
            Dim strErrMsg As String = String.Empty              '削除処理で発生したエラーメッセージ

            'FAX取込データについては「振込入金通知データ」のみ
            'ファイル名称：0=年月日（8桁）_TPCD_FILE.dat
            'まずフォルダ内の全てのファイルを確認し、そのうち期間内のファイルをリストに追加していく。
            For Each objFile As String In System.IO.Directory.GetFiles(strDirPath)
                strFileName = System.IO.Path.GetFileNameWithoutExtension(objFile)
                ' Only names of exactly 17 characters, without extension, are considered. Their
                ' first eight characters are parsed as yyyy/MM/dd, giving midnight of that day.
                ' Because that is compared with a cutoff carrying a time of day, a file dated on
                ' the cutoff's own day is included.
                If strFileName.Length = 17 Then
                    Try
                        '変換できないファイル名の場合例外発生
                        datTargetDataDate = Date.Parse(Mid(strFileName, 1, 4) & "/" & Mid(strFileName, 5, 2) & "/" & Mid(strFileName, 7, 2))
                        '期間内であればリストに追加
                        If datTargetDataDate <= datDataSave Then
                            arrDelFile.Add(objFile)
                        End If
                    Catch ex As Exception
                        'ここは例外通過でOK
                        '実際にあったケースとしては「開発ログ」が削除対象フォルダに存在し、
                        '「0=年月日（8桁）_TPCD_FILE.dat」にフォーマットに当てはまらず変換できないために例外が発生
                        '今のところの手法では「0=年月日（8桁）_TPCD_FILE.dat」以外で17桁が考えられないため
                        '変換が不可能な場合は何もしないで先に進む
                    End Try
                End If
            Next

            '内包するファイルの削除
            For Each strDelFileName As String In arrDelFile
                ' Deletion stops at the first file that deleteFile cannot remove after its
                ' retries; files deleted before it are already gone.
                If deleteFile(strDelFileName, strErrMsg) = False Then
                    MsgBox("DBデータ整理は正常終了しましたが、振込入金通知データファイル削除に失敗しました。" & vbNewLine & _
                           "ファイル場所：" & strDelFileName & vbNewLine & strErrMsg, _
                           MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    '処理中断
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            ' Any exception is rethrown with a prefixed message; DataArrange's outer Catch shows
            ' it and returns False.
            Throw New Exception("DBデータ整理は正常終了しましたが、振込入金通知データファイル削除処理中にエラーが発生しました。" & vbNewLine & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' ファイル削除専用処理
    ''' </summary>
    ''' <param name="delFilePath"></param>
    ''' <remarks></remarks>
    Private Function deleteFile(ByVal delFilePath As String, ByRef ErrMsg As String) As Boolean
        ' Makes up to five attempts with a three-second wait after each failed attempt except the
        ' last: four waits, at most 12 seconds, during which the UI thread is blocked. File.Delete
        ' does not throw for a file that does not exist, so a missing file counts as deleted. Only
        ' the fifth failure returns False, with that attempt's message in ErrMsg.
        Try
            Dim ErrorCheck As Integer = 1
            While True
                Try
                    System.IO.File.Delete(delFilePath)
                    Exit While
                Catch ex As Exception
                    If ErrorCheck = 5 Then
                        ErrMsg = ex.Message
                        Return False
                    Else
                        ErrorCheck = ErrorCheck + 1
                    End If
                    System.Threading.Thread.Sleep(3 * 1000)
                End Try
            End While
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' PSTN保存データ削除処理
    ''' </summary>
    ''' <param name="datDataSave"></param>
    ''' <remarks></remarks>
    Private Function deletePSTNSaveFile(ByVal datDataSave As Date) As Boolean
        ' Only files exactly one level below the receive and send folders in Info.DIR_CHAIN_XML
        ' are examined; files directly in those folders or deeper down are not.
        Try
            Dim strRecievePSTNDirPath As String = System.IO.Path.Combine(Info.DIR_CHAIN_XML, "receive")
            Dim strDestinationPSTNDirPath As String = System.IO.Path.Combine(Info.DIR_CHAIN_XML, "send")
            Dim strTargetFolderName As String = String.Empty
            Dim strTargetDatDateString As String = String.Empty
            Dim datTargetDataDate As Date = Date.MinValue
            Dim arrDelFile As New Collections.ArrayList
            Dim strErrMsg As String = String.Empty

            'PSTNは「フォルダ:0=年月日（8桁）」であり、「ファイル名:0=年月日_時間」であるため
            'まず「フォルダ:0」の日付を元に削除対象フォルダを絞り込む

            '8桁でない or 日付変換出来ない別のフォルダが存在するため
            '変換してみて変換できなかった場合（例外が発生する場合）の階層は飛ばす


            '■フォルダに存在する可能性のあるフォルダ
            '  RM0001_1            ， nosave      ， NS0001_1  など
            '  ⇒例外が発生する場合は何もせずに先に進む

            For Each objDir As String In System.IO.Directory.GetDirectories(strRecievePSTNDirPath)

                '受信フォルダの末端ポイント
                For Each objFile As String In System.IO.Directory.GetFiles(objDir)
                    ' Receive names are read by position: characters 1-4 year, 5-6 month, 7-8 day,
                    ' 10-11 hour, 12-13 minute and 14-15 second; character 9 is skipped as a
                    ' separator.
                    strTargetFolderName = System.IO.Path.GetFileNameWithoutExtension(objFile)
                    'yyyymmdd_hhmmss.dat (ex:20140716_130909.dat)

                    strTargetDatDateString = Mid(strTargetFolderName, 1, 4) & "/" & Mid(strTargetFolderName, 5, 2) & "/" & Mid(strTargetFolderName, 7, 2) & " " & Mid(strTargetFolderName, 10, 2) & ":" & Mid(strTargetFolderName, 12, 2) & ":" & Mid(strTargetFolderName, 14, 2)
                    datTargetDataDate = Date.MinValue
                    ' Mid returns "" past the end of a string, so an empty name
                    ' gives exactly "// ::" and is skipped. Other names that cannot be
                    ' read as dates are skipped by TryParse.
                    If strTargetDatDateString.Equals("// ::") = False Then
                        If Date.TryParse(strTargetDatDateString, datTargetDataDate) = True Then
                            ' The comparison includes the time of day, so a file stamped later on
                            ' the cutoff day than the cutoff time is kept.
                            If datTargetDataDate <= datDataSave Then    '末端のポイントが保持期間内
                                arrDelFile.Add(objFile)
                            End If
                        End If
                    End If

                Next
            Next

            '■フォルダに存在する可能性のあるフォルダ
            '　S10006eb_01     ，SS0001eb_01      など

            '送信フォルダの末端ポイント
            For Each objDir As String In System.IO.Directory.GetDirectories(strDestinationPSTNDirPath)
                For Each objFile As String In System.IO.Directory.GetFiles(objDir)
                    ' Send names are read by position: year from characters 6-9, month 10-11, day
                    ' 12-13, hour 14-15, minute 16-17 and second 18-19.
                    strTargetFolderName = System.IO.Path.GetFileNameWithoutExtension(objFile)
                    'eb_01.yyyymmdd_hhmmss.dat (ex:eb_01.20140716_130909.dat)
                    strTargetDatDateString = Mid(strTargetFolderName, 6, 4) & "/" & Mid(strTargetFolderName, 10, 2) & "/" & Mid(strTargetFolderName, 12, 2) & " " & Mid(strTargetFolderName, 14, 2) & ":" & Mid(strTargetFolderName, 16, 2) & ":" & Mid(strTargetFolderName, 18, 2)
                    datTargetDataDate = Date.MinValue
                    If strTargetDatDateString.Equals("// ::") = False Then
                        If Date.TryParse(strTargetDatDateString, datTargetDataDate) = True Then

                            If datTargetDataDate <= datDataSave Then    '末端のポイントが保持期間内
                                arrDelFile.Add(objFile)
                            End If
                        End If
                    End If

                Next
            Next

            '内包するファイルの削除
            For Each strDelFileName As String In arrDelFile
                ' As with the received files, deletion stops at the first file that cannot be
                ' removed after deleteFile's retries.
                If deleteFile(strDelFileName, strErrMsg) = False Then
                    MsgBox("データファイル削除に失敗しました。" & vbNewLine & "ファイル場所：" & strDelFileName & vbNewLine & strErrMsg, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    '処理中断
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            ' Exceptions are rethrown with a prefix; DataArrange's outer Catch reports them and
            ' returns False.
            Throw New Exception("データファイル削除処理中にエラーが発生しました。" & vbNewLine & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' MDB取得
    ''' </summary>
    ''' <param name="prmMode"></param>
    ''' <remarks>prmMode:0 すべて、1：共通以外（以後追加）</remarks>
    Private Function Get_MDBFile(ByVal prmMode As Integer) As String()

        Try
            Dim arytmp() As String
            Dim arytmpall() As String = Nothing
            Dim Cnt As Integer = 0
            If prmMode = 0 Then
                ' A three-letter wildcard extension also matches longer extensions such as .mdbx,
                ' so the suffix test below keeps only names ending in "mdb". That test is
                ' case-sensitive, so a name ending in "MDB" is dropped.
                arytmp = System.IO.Directory.GetFiles(Info.DIR_MDB, "*.mdb")

                If arytmp.Length > 0 Then
                    For ii As Integer = 0 To arytmp.Length - 1
                        If arytmp(ii).Substring(arytmp(ii).Length - 3, 3) = "mdb" Then
                            ' The array grows by one slot for each kept file, so its length always
                            ' equals Cnt after the loop.
                            ReDim Preserve arytmpall(Cnt)
                            arytmpall(Cnt) = arytmp(ii)
                            Cnt = Cnt + 1
                        End If
                    Next
                End If
                ' quateren.mdb is appended whenever it exists, even if the loop already added it, so
                ' the shared database is always the last entry.
                Dim strIteranfile As String = System.IO.Path.Combine(Info.DIR_MDB, "quateren.mdb")
                '共通
                If System.IO.File.Exists(strIteranfile) Then
                    ReDim Preserve arytmpall(Cnt)
                    arytmpall(Cnt) = strIteranfile
                End If

                ' Returns Nothing when no file matched and quateren.mdb is absent, and also for any
                ' prmMode other than 0 or on an exception. Callers test IsNothing.
                Return arytmpall
            End If


        Catch ex As Exception
            ' After the message the function returns Nothing, which callers handle like an empty
            ' result.
            MsgBox(ex.Message.ToString & vbNewLine &
                    ex.StackTrace.ToString, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' MDBのバックアップ
    ''' </summary>
    ''' <param name="prmMDB"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MDBBackup(ByVal prmMDB() As String) As Boolean
        ' Each file is copied beside itself with its extension changed to .backup, overwriting an
        ' earlier copy; for example x.mdb becomes x.backup. The bar advances 5 per file. The first
        ' failed copy returns False, and copies made before it remain.
        Try
            For i1 As Integer = 0 To prmMDB.Length - 1
                Dim tmpString As String
                tmpString = System.IO.Path.ChangeExtension(prmMDB(i1), ".backup")
                Me.ctlProgressBar.Increment(5)
                System.IO.File.Copy(prmMDB(i1), tmpString, True)
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbNewLine &
                    ex.StackTrace.ToString)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' SQL文作成処理.
    ''' </summary>
    ''' <param name="prmengine">ZenmeRa</param>
    ''' <param name="prmdrTemp">画面表示するデータソース</param>
    ''' <param name="prmdatadave"></param>
    ''' <returns></returns>
    ''' <remarks>※画面仕様書 I 17-16 起動手順「7」に対応</remarks>
    Private Function makeSQL(ByVal prmengine As ZenmeRa.clsBaseEngine, ByVal prmdrTemp As DataRow, ByVal prmdatadave As String, ByVal blnUser As Boolean) As String
        ' Builds a DELETE for one DATADEL row that is limited to the chain code, optionally to the
        ' user code, and to one or two date columns at or before the cutoff. For example, with
        ' table T, chain column C and DEL_KEY1 K, it produces "DELETE FROM T WHERE C= 'code' AND K
        ' <= yyyyMMdd AND K is not NULL". Every rejection returns an empty string.
        Try
            Dim tmpSQL As String

            Dim SQLType As Integer = 0

            tmpSQL = ""
            Dim EngineName As String
            Dim Table As String
            EngineName = prmdrTemp.Item("ENGINE_NAME") '対象エンジン
            Table = prmdrTemp.Item("TABLE_KEY")    '対象テーブル

            ' A DATA_TYPE value that is not numeric rejects the rule before any column is looked
            ' up.
            If IsNumeric(prmdrTemp.Item("DATA_TYPE")) Then
                SQLType = prmdrTemp.Item("DATA_TYPE")     '日付フォーマットSQL文種類
            Else
                Return ""
            End If

            Dim strDEL_KEY1 As String
            strDEL_KEY1 = prmdrTemp.Item("DEL_KEY1") '対象項目1
            Dim strDEL_KEY2 As String
            strDEL_KEY2 = prmdrTemp.Item("DEL_KEY2") '対象項目2

            Dim strCHAIN_CODE_COLUMN As String
            Dim strUSER_CODE_COLUMN As String
            strCHAIN_CODE_COLUMN = prmengine.getChainCodeDBColumn(Table)
            strUSER_CODE_COLUMN = prmengine.getUserCodeDBColumn(Table)

            ' The engine must report a chain-code column for the table; without one the rule is
            ' rejected with a message naming the table.
            If strCHAIN_CODE_COLUMN = String.Empty Then
                'エラー
                MsgBox("テーブルのデフォルトWHERE句設定エラー[" & Table & "]", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return tmpSQL
            End If

            If EngineName = String.Empty Or Table = String.Empty Or strDEL_KEY1 = String.Empty Or strCHAIN_CODE_COLUMN = String.Empty Then
                Return tmpSQL
            End If

            tmpSQL = tmpSQL + " DELETE FROM " + Table + vbNewLine
            ' Single quotes in the chain code are doubled so the value stays a single SQL string
            ' literal.
            tmpSQL = tmpSQL + " WHERE " + strCHAIN_CODE_COLUMN + "= '" + Replace(Info.CHAIN_CODE, "'", "''") + "'" + vbNewLine

            If blnUser = True Then
                ' When the user restriction is requested, a table without a user-code column is
                ' rejected rather than deleted for all users.
                If strUSER_CODE_COLUMN = String.Empty Then
                    Return ""
                End If
                tmpSQL = tmpSQL + " AND " + strUSER_CODE_COLUMN + "= '" + Replace(Info.USER_CODE, "'", "''") + "'" + vbNewLine
            End If

            ' Types 0 and any other value compare the column as a number with the eight-digit
            ' yyyyMMdd literal; type 1 formats the column as text and compares it with the quoted
            ' literal. CDate reads the "yyyy/MM/dd HH:mm:ss" cutoff, and the time part is dropped,
            ' so every row dated on the cutoff day matches.
            If SQLType = 0 Then     'access策定①データ整理がNULL以外をサーチ
                tmpSQL = tmpSQL + " AND " + strDEL_KEY1 + " <= " + Format(CDate(prmdatadave), "yyyyMMdd") + "" + vbNewLine
            ElseIf SQLType = 1 Then  'access策定②データ整理がNULL以外をサーチ
                tmpSQL = tmpSQL + " AND " + "FORMAT(" + strDEL_KEY1 + ",'yyyyMMdd')" + " <= '" + Format(CDate(prmdatadave), "yyyyMMdd") + "'" + vbNewLine
            Else     'access策定①データ整理がNULL以外をサーチ
                tmpSQL = tmpSQL + " AND " + strDEL_KEY1 + " <= " + Format(CDate(prmdatadave), "yyyyMMdd") + "" + vbNewLine
            End If

            ' NULL dates are excluded explicitly, so rows with no date are never deleted by this
            ' rule.
            tmpSQL = tmpSQL + " AND " + strDEL_KEY1 + " is not NULL " + vbNewLine    'NULLは除外

            ' When DEL_KEY2 is set, it must also be at or before the cutoff and non-NULL, because
            ' both conditions are joined with AND.
            If strDEL_KEY2 <> String.Empty Then
                If SQLType = 0 Then     'access策定①データ整理がNULL以外をサーチ
                    tmpSQL = tmpSQL + " AND " + strDEL_KEY2 + " <= " + Format(CDate(prmdatadave), "yyyyMMdd") + "" + vbNewLine
                ElseIf SQLType = 1 Then  'access策定②データ整理がNULL以外をサーチ
                    tmpSQL = tmpSQL + " AND " + "FORMAT(" + strDEL_KEY2 + ",'yyyyMMdd')" + " <= '" + Format(CDate(prmdatadave), "yyyyMMdd") + "'" + vbNewLine
                Else     'access策定①データ整理がNULL以外をサーチ
                    tmpSQL = tmpSQL + " AND " + strDEL_KEY2 + " <= " + Format(CDate(prmdatadave), "yyyyMMdd") + "" + vbNewLine
                End If

                tmpSQL = tmpSQL + " AND " + strDEL_KEY2 + " is not NULL " + vbNewLine    'NULLは除外

            End If

            Return tmpSQL

        Catch ex As Exception
            ' Returning an empty string makes DataArrange report the rule as defective and stop.
            MsgBox(ex.Message.ToString & vbNewLine &
                    ex.StackTrace.ToString)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' 環境定義ファイルの数値を読み込む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadEnvironFile() As Boolean
        ' initWriteXml on the environment file must succeed. A blank DATATERM keeps the text box's
        ' current value, and either way the integer result is written back to the box.
        Try
            '環境定義の初期値から取得する
            If gnrl2.initWriteXml() = True Then
                Dim tmpNum As Integer

                If gnrl2.getValue("DATA_ARRANGE", "DATATERM") = String.Empty Then
                    ' Assigning the text to an Integer converts it, so non-numeric text throws and
                    ' the Catch returns False.
                    tmpNum = Me.txtSaveTerm.Text
                Else
                    tmpNum = Integer.Parse(gnrl2.getValue("DATA_ARRANGE", "DATATERM"))
                End If

                Me.txtSaveTerm.Text = tmpNum

            Else
                MsgBox("設定ﾌｧｲﾙ(GN_EnvDefinitMaintenance)の読込に失敗しました。", MsgBoxStyle.Critical, DISPLAY_NAME)
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox("設定ﾌｧｲﾙの読込時にエラーが発生しました" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' データベースバックアップ
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getMDBBackup() As Boolean
        Try

            Dim arryBackupDir() As String = Nothing
            Dim datOldBackupDir As Date = Date.MinValue
            Dim strOldBackupDir As String = String.Empty

            'プロセスを実行しているEXEファイルのディレクトリパス
            Dim strExeDirPath As String = System.IO.Directory.GetParent( _
                                             System.Reflection.Assembly.GetCallingAssembly().Location).FullName

            ' 呼び出し元がクランクアクティブコンパイラであれば
            ' カレントディレクトリを1つ上げる（※VB用）
            '------------------------------------------
            If (strExeDirPath.LastIndexOf("bin2")) > 0 Then
                ' Worked example: for "C:\app\bin2", LastIndexOf gives 7 and Mid takes 6
                ' characters, giving "C:\app" without the trailing backslash.
                strExeDirPath = Mid(strExeDirPath, _
                        1, _
                        strExeDirPath.LastIndexOf("bin2") - 1)
            End If
            '------------------------------------------
            'ｸﾗﾝｸ用ﾊﾞｯｸｱｯﾌﾟﾃﾞｨﾚｸﾄﾘ作成
            Dim strDirPath_EXE_backup As String
            ' The backup root is built from the executable directory as <exe>\wk\backup, with
            ' mdb_backup created below it.
            strDirPath_EXE_backup = System.IO.Path.Combine(strExeDirPath & "\wk\", "backup")
            '定義バックアップの対象
            Dim strDirPath_ChainMDB As String
            ' The backup source is the mdb folder beside the executable, built from the executable
            ' path rather than from Info.DIR_MDB.
            strDirPath_ChainMDB = System.IO.Path.Combine(strExeDirPath, "mdb")

            'このバックアップディレクトリ以下のファイルは一世代とする
            Dim strBackupDir As String = String.Empty

            If Not IO.Directory.Exists(strDirPath_EXE_backup) Then
                System.IO.Directory.CreateDirectory(strDirPath_EXE_backup)
            End If

            strDirPath_EXE_backup = System.IO.Path.Combine(strDirPath_EXE_backup, "mdb_backup")

            If Not IO.Directory.Exists(strDirPath_EXE_backup) Then
                System.IO.Directory.CreateDirectory(strDirPath_EXE_backup)
            End If

            ' The folder name is a timestamp to the second; two backups in the same second share a
            ' folder, and CopyDirectory overwrites files in it.
            strBackupDir = System.IO.Path.Combine(strDirPath_EXE_backup, Format(Now, "yyyyMMddHHmmss") & "_MDB")

            arryBackupDir = System.IO.Directory.GetDirectories(strDirPath_EXE_backup)
            ' When more than two backup folders exist, the one with the earliest creation time is
            ' deleted, and only one per run. With three folders existing, one is removed and the
            ' new one is added, so three remain afterwards.
            If arryBackupDir.Length > 2 Then
                For Each objDir As String In arryBackupDir
                    If datOldBackupDir = Date.MinValue OrElse datOldBackupDir > System.IO.Directory.GetCreationTime(objDir) Then
                        datOldBackupDir = System.IO.Directory.GetCreationTime(objDir)
                        strOldBackupDir = objDir
                    End If
                Next
                'シリアル番号が最古のバックアップディレクトリを削除する
                System.IO.Directory.Delete(strOldBackupDir, True)
            End If

            'バックアップ時は mdbフォルダ全体をコピーする
            CopyDirectory(strDirPath_ChainMDB, strBackupDir)

            Return True

        Catch ex As Exception

            ' Any exception, including the wrapped one from CopyDirectory, is shown and reported
            ' as failure, so DataArrange stops before deleting anything.
            MsgBox("【データ整理前】データのバックアップに失敗しました" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "バックアップ失敗")
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Copies a folder tree recursively, overwriting files and setting each copy's attributes to
    ''' Normal. A missing source does nothing. An existing destination has its read-only flags
    ''' cleared first so that overwriting does not fail. Exceptions are wrapped at each recursion
    ''' level, so a deep failure carries nested messages.
    ''' </summary>
    Private Sub CopyDirectory(ByVal sourceDirPath As String, _
                              ByVal destDirPath As String)
        Try
            Dim dirName As String
            Dim fileName As String
            dirName = System.IO.Path.GetFileName(sourceDirPath)

            'コピー元のディレクトリが存在しなかったら何もしない
            If System.IO.Directory.Exists(sourceDirPath) = False Then
                Exit Sub
            Else
                If System.IO.Directory.Exists(destDirPath) = False Then
                    System.IO.Directory.CreateDirectory(destDirPath)
                Else
                    'READONLY属性の解除をする
                    RemoveReadonlyAttribute(destDirPath)
                End If
            End If

            For Each objFile As String In System.IO.Directory.GetFiles(sourceDirPath)
                fileName = System.IO.Path.GetFileName(objFile)
                System.IO.File.Copy(objFile, System.IO.Path.Combine(destDirPath, fileName), True)
                ' Normal attributes on the copy keep a read-only source file from blocking a later
                ' overwrite of the backup.
                System.IO.File.SetAttributes(System.IO.Path.Combine(destDirPath, fileName), IO.FileAttributes.Normal)
            Next

            'コピー元のディレクトリにあるディレクトリについて、再帰的に呼び出す
            For Each objDir As String In System.IO.Directory.GetDirectories(sourceDirPath)
                dirName = System.IO.Path.GetFileName(objDir)
                CopyDirectory(objDir, System.IO.Path.Combine(destDirPath, dirName))
            Next

        Catch ex As Exception
            Throw New Exception("ファイルのコピーエラー : CopyDirectory" & vbNewLine & _
                                ex.Message.ToString & vbNewLine & _
                                ex.StackTrace.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the read-only flag on the folder, on its files and, by recursion, on every subfolder.
    ''' Setting Normal also clears other attributes such as Hidden, but only on entries that were
    ''' read-only.
    ''' </summary>
    Public Sub RemoveReadonlyAttribute(ByVal dirPath As String)
        Try
            ' ディレクトリの読み取り専用属性を解除する ---------------------------------------------
            Dim di As New System.IO.DirectoryInfo(dirPath)
            Dim attr As System.IO.FileAttributes = di.Attributes
            If (attr And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                di.Attributes = IO.FileAttributes.Normal
            End If

            ' ディレクトリの下にあるすべてのファイルの読み取り専用属性を解除する
            For Each objFileInfo As System.IO.FileInfo In di.GetFiles
                attr = objFileInfo.Attributes
                If (attr And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                    objFileInfo.Attributes = IO.FileAttributes.Normal
                End If
            Next

            ' このフォルダ以下のフォルダについて、再帰的に呼び出す
            For Each objDir As String In System.IO.Directory.GetDirectories(dirPath)
                RemoveReadonlyAttribute(objDir)
            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' MDBの最適化（データ削除時、エラー検知は実施しない）
    ''' </summary>
    ''' <param name="prmMDB"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CompactMDBForDataDel(ByVal prmMDB() As String) As Boolean

        ' Follows the same compact, verify and replace steps as CompactMDB, but makes no backup,
        ' shows no messages and does not reset the progress bar, so the increments add to its
        ' current value. It returns False silently at the first failure, and the Finally still
        ' reopens the history database.
        Try
            Dim obj As New JRO.JetEngine

            'MDBへアクセスしている可能性のあるエンジンを停止する
            Info.DBECTL.AllEngineStop()

            '共通履歴DBを先にクローズ
            Info.setHistoryDBClose()

            If prmMDB.Length > 0 Then
                For ii As Integer = 0 To prmMDB.Length - 1

                    If IsNothing(obj) Then
                        obj = New JRO.JetEngine
                    Else
                        obj = Nothing
                        obj = New JRO.JetEngine
                    End If

                    Dim m_ConStringBase As String        '最適化対象（現在）
                    Dim m_ConStringComp As String        '最適化対象（更新後）
                    Dim strMDBFile As String
                    Dim strTMPFile As String

                    ' The entries are full paths, so Path.Combine leaves them unchanged.
                    strMDBFile = System.IO.Path.Combine(Info.DIR_MDB, prmMDB(ii))
                    strTMPFile = System.IO.Path.ChangeExtension(strMDBFile, ".tmp")
                    ' A leftover .tmp is removed because CompactDatabase will not overwrite its
                    ' destination.
                    If System.IO.File.Exists(strTMPFile) Then System.IO.File.Delete(strTMPFile)
                    m_ConStringBase = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMDBFile
                    m_ConStringComp = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strTMPFile

                    '最適化処理実行
                    Try
                        log.INFO("<<最適化処理の開始>> " & strMDBFile)
                        obj.CompactDatabase(m_ConStringBase, m_ConStringComp)
                        Me.ctlProgressBar.Increment(10)
                    Catch ex As Exception
                        ' Failures here return False without a message; DataArrange ignores the
                        ' result.
                        Return False
                    End Try

                    Try
                        '最適化されたファイルのコネクションを開く
                        Dim tmp_cn As OleDbConnection = New OleDbConnection(m_ConStringComp)
                        tmp_cn.Open()
                        tmp_cn.Close()
                        Me.ctlProgressBar.Increment(10)
                    Catch ex As Exception
                        Return False
                    End Try

                    Try
                        'チェックできたら、ファイルを入れ替え
                        System.IO.File.Delete(strMDBFile)
                        System.IO.File.Move(strTMPFile, strMDBFile)
                        Me.ctlProgressBar.Increment(10)
                    Catch ex As Exception
                        Return False
                    End Try

                Next
            End If
            obj = Nothing
            Return True

        Catch ex As Exception
            Return False
        Finally
            Info.setHistoryDBOpen()

        End Try

    End Function

End Class
