' Provides a base form that writes query results to a CSV or fixed-length file, either from user
' input or from a schedule definition. Display must run first: it builds the screen controller,
' applies the screen definition to the five from/to condition rows, fills the combo boxes and
' restores the last output type and path from the per-user settings XML. OutPutProc then checks
' the path, shows one of three progress indicators, fetches rows through getOutData or, for the
' price-tag data IDs, getOutDataPTG, and hands OutDs to the output class. Both fetch paths build
' their conditions through makeSQLWhere, which switches to a single start-date condition once
' SetScheduler has cleared blnResultDisp. Output type and path are written back on close once an
' output has been attempted.
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Exception
Imports System.IO

''' <summary>
''' Derived forms set DataID, may override the fetch, condition, combo-copy and function-key hooks,
''' and rely on the designer controls used here: the three radio buttons, txtOutPath, five txtWhere
''' and cboWhere pairs and the lblFrom labels.
''' </summary>
Public Class FrmV7OutputBase
    Inherits System.Windows.Forms.Form
    '출력을 위한 공용라이브러리
    '1.DBColumn->SQL Selectの生成
    '2.データのDataSet、DataTable、DataRow
    '3.
    '　i)データのDataSet->CSV出力
    '　ii)データのDataSet->固定長出力
    '　iii)データのDataSet->ＸＭＬ出力
    '4.出力レイアウトXMLの設定
    '各出力の設定画面のＦｒｍ
    Public info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Selects the settings section in the per-user XML, the layout passed to initOutputProc, the
    ''' column rescaled in chain mode 17001 and whether the price-tag fetch is used; SetScheduler
    ''' overwrites it.
    ''' </summary>
    Public DataID As String = "ORD"
    ''' <summary>
    ''' Created fresh in each OutPutProc run and set to Nothing in its Finally block.
    ''' </summary>
    Public Out As clsOutputProc
    ''' <summary>
    ''' Created by Display; every condition and fetch method calls through it, so Display must run
    ''' before them.
    ''' </summary>
    Public scr As GarleDex.clsScreenCtl

    ''' <summary>
    ''' Base name of the screen definition XML that Display loads from DIR_CHAIN_XML; SetScheduler
    ''' replaces it with the schedule's DISP value.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseList"
    Public DISPLAY_NAME As String = "frmBaseList"
    Public GnXml As WeldeVio.clsGeneralXml
    ''' <summary>
    ''' Settings file in DIR_CHAIN_XML holding the last output type and path per user code and
    ''' DataID.
    ''' </summary>
    Public GnSetFile As String = "GN_DATA_OUTPUT_DISPSET.xml"
    ''' <summary>
    ''' 1 for CSV, 2 for fixed length; set from the radio buttons at the start of OutPutProc and
    ''' read again by getOutDataPTG to pick its definition file.
    ''' </summary>
    Public InputType As Integer
    ''' <summary>
    ''' Filled by getOutData or getOutDataPTG; OutPutProc reads its first table and clears the
    ''' reference afterwards.
    ''' </summary>
    Public OutDs As DataSet
    ''' <summary>
    ''' Keys stored under USER_CODE and DataID in the settings file.
    ''' </summary>
    Public Const c_OUT_TYPE As String = "OUT_TYPE"
    Public Const c_OUT_FILE As String = "OUT_FILE"
    ''' <summary>
    ''' Schedule definition in DIR_XML whose SCHEDULE table maps DATA_ID to a screen (DISP) and a
    ''' date column (RECVDATE).
    ''' </summary>
    Public Const c_SCHEDULE_OUTPUT As String = "SCHEDULE_OUTPUT.xml"
    '########## #688 2007/09/11 1行何ＳＥＴかＬＯＯＰＣＮＴＯＵＴが超える場合に警告 start ##########
    Public Const c_DataID_PriceTag As String = "PTB"
    Public Const c_DataID_PricePts As String = "PTS"
    '価格タグ一覧定義ファイル
    Public Const c_OUT_PTB_DEF As String = "OUT_PTB_DEF.xml"
    Public Const c_OUT_PTB_USR As String = "OUT_PTB_USR.xml"
    Public Const c_OUT_PTB_USR_FIX As String = "OUT_PTB_USR_FIX.xml"
    '価格改定リスト定義ファイル
    Public Const c_OUT_PTS_DEF As String = "OUT_PTS_DEF.xml"
    Public Const c_OUT_PTS_USR As String = "OUT_PTS_USR.xml"
    Public Const c_OUT_PTS_USR_FIX As String = "OUT_PTS_USR_FIX.xml"
    '########## #688 2007/09/11 1行何ＳＥＴかＬＯＯＰＣＮＴＯＵＴが超える場合に警告 end ##########
    Public DataOutFlg As Boolean = False
    ''' <summary>
    ''' True for interactive use; when False the conditions come from the schedule and no completion
    ''' message is shown.
    ''' </summary>
    Public blnResultDisp As Boolean = True
    ''' <summary>
    ''' StartDate and RecvColn are set by SetScheduler and used only in the scheduled branch of
    ''' makeSQLWhere.
    ''' </summary>
    Private StartDate As String
    Private RecvColn As String
    '#1154 2008/12/24 繰返し回数より大きな回数のデータがある場合メッセージ表示 start
    Public OverLoopCnt As Boolean = False
    '#1154 2008/12/24 繰返し回数より大きな回数のデータがある場合メッセージ表示 start

    '▼▼2013/07/12　呼び出し処理を追加 
    '########## #1987 2013/04/26 ##########
    Public Const NonDisplayFile As String = "NonDisplay.xml"
    Public Const NewDisplayFile As String = "\NewDisplay.xml"
    Public Const RunInOut As String = "\RunInOut"
    Public Const NewDispExe As String = "\IT2newDisp.exe"
    '▲▲2013/07/12


#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        '(微)この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Stores the shared session object that every other member reads for directories, codes,
    ''' history and the database engine controller; a form built with the parameterless constructor
    ''' has no info until it is assigned.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = paraInfo
        Me.KeyPreview = True
    End Sub

#End Region

    ''' <summary>
    ''' Returns True when it finishes without an error box, including the XML choice and the no-data
    ''' case where nothing is written; result is set False on each check, write or exception failure
    ''' so callers can tell those apart. Every Exit Function inside the Try still runs the Finally
    ''' block, which re-enables the form and releases OutDs and Out.
    ''' </summary>
    Public Overridable Function OutPutProc(Optional ByRef result As Boolean = True) As Boolean
        Dim waitDlg As clsThreadDisplay
        ' Both flags start True and each is cleared when its marker file exists; together they
        ' pick one progress mode, and every cleanup block later branches on the same pair.
        Dim ItaKem As Boolean = True '▼▼2013/07/12
        Dim ItaSim As Boolean = True '▼▼2013/07/12

        Try
            ' Set before any check, so closing the form saves the output type and path even when
            ' this attempt fails or is cancelled.
            DataOutFlg = True
            ' If no radio button is checked, none of the branches below runs and InputType keeps
            ' its last value (0 on the first call), which then reaches initOutputProc and the
            ' final Select, where no case matches.
            result = True
            'CSV・FIX・XML選択による処理振分

            If rdoCsv.Checked = True Then
                'CSV処理
                InputType = 1
            ElseIf rdoFix.Checked = True Then
                '固定長処理
                InputType = 2
            ElseIf rdoXml.Checked = True Then
                'xml処理
                MsgBox("ＸＭＬファイルは処理できません", MsgBoxStyle.Exclamation, Me.Text)
                ' The XML option writes nothing but still returns True and leaves result True.
                OutPutProc = True
                Exit Function
            End If

            'ファイル出力用クラスの生成
            Out = New clsOutputProc(info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML, info.HISTORY_OBJECT)
            '設定ファイルに従った初期化処理
            If Out.initOutputProc(DataID, 1, InputType) = False Then
                '初期化処理にて失敗
                MsgBox("出力レイアウトの設定が行われていません", MsgBoxStyle.Exclamation, Me.Text)
                ' A False from initOutputProc is reported as no output layout configured; nothing
                ' has been disabled or started yet, so this exit needs no cleanup.
                result = False
                OutPutProc = False
                Exit Function
            End If

            '出力ファイル名入力チェック
            If txtOutPath.Text = String.Empty Then
                '入力なし
                MsgBox("出力ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                OutPutProc = False
                Exit Function
            End If
            ' File.Exists is False for a directory, so a directory path skips the overwrite prompt
            ' and is rejected by the next check instead.
            If System.IO.File.Exists(txtOutPath.Text) = True Then
                '上書き確認
                If MsgBox("指定したファイルは既に存在します" & vbNewLine & "上書きしてもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then
                    result = False
                    OutPutProc = False
                    Exit Function
                End If
            End If
            '出力ファイル名がディレクトリ名を指定していないかどうかチェック
            If System.IO.Directory.Exists(txtOutPath.Text) = True Then
                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                OutPutProc = False
                Exit Function
            End If
            '出力パスの存在チェック
            If System.IO.Directory.Exists(Path.GetDirectoryName(txtOutPath.Text)) = False Then
                MsgBox("指定したパスは存在しません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                OutPutProc = False
                Exit Function
            End If


            ' This hash is built only to see whether any condition was entered; the fetch methods
            ' build their own hash again with the chain and user codes added.
            Dim HHash As New WeldeVio.IT2EXHashTable
            If grpWhere.Visible = True Then
                makeSQLWhere(HHash)
                ' An empty hash means no visible condition produced a value, so the whole table
                ' would be exported; answering No aborts before the form is disabled.
                If HHash.Keys.Count = 0 Then
                    If MsgBox("出力条件が指定されていません。" & vbNewLine & "対象の全データが出力されますがよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "出力条件検査") = MsgBoxResult.No Then
                        result = False
                        OutPutProc = False
                        Exit Function
                    End If
                End If
            End If

            '▼▼2013/07/12 呼び出し処理を追加 
            Me.Enabled = False
            ' The form is disabled from here until the Finally block. NonDisplay.xml wins over
            ' NewDisplay.xml: when it exists no progress indicator is shown at all.
            If System.IO.File.Exists(info.DIR_XML & NonDisplayFile) = True Then
                ItaSim = False
            End If
            If System.IO.File.Exists(info.DIR_XML & NewDisplayFile) = True Then
                ItaKem = False
            End If

            If ItaSim = False Then
            ElseIf ItaKem = False Then
                ' The marker file is created before the external display program starts with
                ' argument 1, and the cleanup blocks delete it when output ends; a failure to
                ' create it or to start the program is ignored and the export still runs.
                Try
                    createRunFile(info.DIR_WK & RunInOut)
                    System.Diagnostics.Process.Start(info.DIR_BIN_NEW & NewDispExe, "1")
                Catch ex As Exception

                End Try

            Else


                ' Default mode: a clsThreadDisplay wait dialog held in the local waitDlg and ended
                ' by whichever cleanup block runs first.
                waitDlg = New clsThreadDisplay()
                waitDlg.DisplayStartProc()
            End If


            ' The two price-tag IDs need rows collapsed from a join, so they take getOutDataPTG;
            ' any other DataID runs the SQL ID named in the screen definition.
            If DataID = c_DataID_PriceTag Or DataID = c_DataID_PricePts Then
                '価格タグ一覧・価格改定リストの出力データ取得
                getOutDataPTG()
            Else
                '出力データの取得
                getOutData()
            End If


            ' getOutDataPTG adds its table before checking for rows, so an empty join also arrives
            ' here as a zero-row table and ends with the no-data message and a True return.
            If OutDs.Tables(0).Rows.Count = 0 Then
                Try
                    ' Cleanup mirrors the setup choice: nothing for NonDisplay, delete the marker
                    ' for the external display, or end the wait dialog. Setting waitDlg to Nothing
                    ' lets the Finally block, which repeats this, skip the dialog, and deleting a
                    ' marker file that is already gone does not throw.
                    If ItaSim = False Then
                    ElseIf ItaKem = False Then
                        System.IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If IsNothing(waitDlg) = False Then
                            waitDlg.DisplayEndProc()
                        End If
                        waitDlg = Nothing
                    End If

                Catch ex As Exception

                End Try
                Me.Activate()
                MsgBox("該当データはありません", MsgBoxStyle.Information, Me.Text)
                OutPutProc = True
                Exit Function
            End If
            ' In chain mode 17001 one quantity column chosen by DataID is rescaled in place in
            ' every row before writing; a DataID outside the five listed leaves say empty and the
            ' rows untouched.
            If info.CHAIN_MODE = 17001 Then


                Dim say As String = String.Empty
                Select Case DataID
                    Case "ORD"
                        say = "OD_ORDER_UNIT"
                    Case "SHI"
                        say = "OD_SHIP_ORDER_UNIT"
                    Case "REC"
                        say = "AD_ORDER_UNIT"
                    Case "SHO"
                        say = "POD_ORDER_UNIT"
                    Case "MTI"
                        say = "IM_UNIT_NUMBER"
                End Select
                If say <> String.Empty Then
                    Dim TaskRw As DataRow
                    For Each TaskRw In OutDs.Tables(0).Rows

                        ' unit_X_10 returns 0 for DBNull, so an empty unit is written as 0; a
                        ' value of 2.5 is written as 25.
                        TaskRw.Item(say) = unit_X_10(TaskRw.Item(say))
                    Next

                End If

            End If
            ' Case 1 and Case 2 call the matching writer; any other InputType writes no file but
            ' still reaches the completion message.
            Select Case InputType
                Case 1
                    'CSV出力
                    If Out.OutputDS2CSV(OutDs, txtOutPath.Text, False) = False Then

                        ' On a write failure the indicator is closed before the error box, and the
                        ' function returns False with result False.
                        Try
                            If ItaSim = False Then
                            ElseIf ItaKem = False Then
                                System.IO.File.Delete(info.DIR_WK & RunInOut)
                            Else
                                If IsNothing(waitDlg) = False Then
                                    waitDlg.DisplayEndProc()
                                End If
                                waitDlg = Nothing
                            End If

                        Catch ex As Exception

                        End Try
                        Me.Activate()
                        MsgBox("ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Exclamation, Me.Text)
                        result = False
                        OutPutProc = False
                        Exit Function
                    End If
                Case 2
                    '固定長出力
                    If Out.OutputDS2FIX(OutDs, txtOutPath.Text, False) = False Then
                        ' Same handling as the CSV branch, for the fixed-length writer.
                        Try
                            If ItaSim = False Then
                            ElseIf ItaKem = False Then
                                System.IO.File.Delete(info.DIR_WK & RunInOut)
                            Else
                                If IsNothing(waitDlg) = False Then
                                    waitDlg.DisplayEndProc()
                                End If
                                waitDlg = Nothing
                            End If
                        Catch ex As Exception

                        End Try
                        Me.Activate()
                        MsgBox("ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Exclamation, Me.Text)
                        result = False
                        OutPutProc = False
                        Exit Function
                    End If
                Case Else

            End Select
            ' Success path: the indicator is closed here and again, with no effect, in the Finally
            ' block.
            Try
                If ItaSim = False Then
                ElseIf ItaKem = False Then
                    System.IO.File.Delete(info.DIR_WK & RunInOut)
                Else
                    If IsNothing(waitDlg) = False Then
                        waitDlg.DisplayEndProc()
                    End If
                    waitDlg = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Activate()
            ' Lets pending window messages run before the modal message boxes below.
            Application.DoEvents()

            ' blnResultDisp is False in scheduled runs, so no completion box waits for a click
            ' there; the OverLoopCnt warning below is still shown in either mode.
            If blnResultDisp = True Then
                MsgBox("ファイル出力が完了しました", MsgBoxStyle.Information, Me.Text)
            End If
            '#1154 2008/12/24 繰返し回数より大きな回数のデータがある場合メッセージ表示 start
            If OverLoopCnt = True Then
                ' Those extra loop rows were left out of the file by getOutDataPTG.
                MsgBox("繰返し回数を超えるデータが存在しました", MsgBoxStyle.Exclamation, Me.Text)
            End If
            '#1154 2008/12/24 繰返し回数より大きな回数のデータがある場合メッセージ表示 end
            OutPutProc = True
            Exit Function
        Catch ex As IT2InOutException
            ' IT2InOutException is reported with its message only; OutPutProc is never assigned on
            ' this path, so it returns the default False.
            Try
                If ItaSim = False Then
                ElseIf ItaKem = False Then
                    System.IO.File.Delete(info.DIR_WK & RunInOut)
                Else
                    If IsNothing(waitDlg) = False Then
                        waitDlg.DisplayEndProc()
                    End If
                    waitDlg = Nothing
                End If
            Catch ex2 As Exception

            End Try
            Me.Activate()
            MsgBox("ファイル出力処理に失敗しました" & vbNewLine & ex.Message, MsgBoxStyle.Critical, Me.Text)
            result = False
        Catch ex As Exception
            ' Any other exception, including the rethrow from getOutDataPTG after its own message,
            ' is reported with message and stack trace and also returns False.
            Try
                If ItaSim = False Then
                ElseIf ItaKem = False Then
                    System.IO.File.Delete(info.DIR_WK & RunInOut)
                Else
                    If IsNothing(waitDlg) = False Then
                        waitDlg.DisplayEndProc()
                    End If
                    waitDlg = Nothing
                End If
            Catch ex2 As Exception

            End Try
            Me.Activate()
            MsgBox("ファイル出力処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            result = False
        Finally
            ' Runs on every exit from the Try, including all early Exit Function paths, so the
            ' form is always re-enabled and the per-run DataSet and output object are released.
            OutDs = Nothing
            Out = Nothing
            Me.Enabled = True
            Try
                ' Same cleanup as before; it only has work left when an exception skipped the
                ' earlier blocks.
                If ItaSim = False Then
                ElseIf ItaKem = False Then
                    System.IO.File.Delete(info.DIR_WK & RunInOut)
                Else
                    If IsNothing(waitDlg) = False Then
                        waitDlg.DisplayEndProc()
                    End If
                    waitDlg = Nothing
                End If
            Catch ex As Exception

            End Try

            'キャッシュ消去
            GC.Collect()
        End Try
    End Function

    '▼▼2013/07/12
    Public Sub createRunFile(ByVal FilePath As String)
        ' File.Create creates or truncates the file and the Using block closes it at once, leaving
        ' an empty marker; a missing directory or access error is ignored.
        Try
            Using fs As FileStream = File.Create(FilePath)
            End Using
        Catch ex As Exception

        End Try
    End Sub
    '▲▲2013/07/12


    Public Overridable Function getOutData()
        ' Engine name, SQL ID and table come from the extra values of the screen definition loaded
        ' by Display. Conditions are layered into one hash: chain code, then user code when
        ' interactive and the table has a user code column, then the form or schedule conditions
        ' from makeSQLWhere.
        Try
            OutDs = New DataSet
            Dim engine As String = scr.getExtraValue("ENGINE_NAME")
            Dim sqlID As String = scr.getExtraValue("DATA_OUT_SQL_ID")
            Dim Table As String = scr.getExtraValue("DATA_OUT_TABLE")
            Dim engObj As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(engine)
            ' The engine is started on demand when it is not running yet.
            If engObj.engineStatus = False Then
                engObj.engineStart(True)
            End If

            Dim where As New WeldeVio.IT2EXHashTable
            Dim ParaHash As New WeldeVio.IT2EXHashTable
            scr.setDBWhereHashChainCode(Table, where)
            ' In scheduled runs the user code condition is skipped here; getOutDataPTG, by
            ' contrast, always adds it.
            If blnResultDisp = True Then

                ' A non-empty result from this engine call is taken as the table having a user
                ' code column.
                If engObj.getUserCodeDBColumnErrorEmpty(Table) <> String.Empty Then

                    scr.setDBWhereHashUserCode(Table, where)
                End If

            End If
            Call makeSQLWhere(where)
            '#1444 2009/09/02 Bind処理追加
            engObj.getDataDataSet(OutDs, sqlID, where, ParaHash)

        Catch ex As Exception
            ' Errors are shown and not rethrown, so OutPutProc carries on with whatever OutDs
            ' holds.
            MsgBox("aa" & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Function

    Public Overridable Sub Display()
        ' Must run before OutPutProc, the fetch methods and makeSQLWhere, which all use scr and
        ' GnXml. The definition file is DISPLAY_ID plus .xml in DIR_CHAIN_XML, so SetScheduler
        ' changes DISPLAY_ID before calling this.
        Try
            '画面制御クラスの設定
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            'テーブル定義情報取得
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            ' With SYSTEM_OEM_FLG 1 the controller applies the OEM icon, background and panel, and
            ' the toolbar switches to oemImageList with image 0.
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            Me.Text = scr.getMyTitle

            ' The Visible checks below and in setWhereComboBox and makeSQLWhere are read after
            ' these calls, so any visibility the controller sets here decides which condition
            ' boxes take part.
            scr.setSimpleObjectProperty(Me.rdoCsv)
            scr.setSimpleObjectProperty(Me.rdoFix)
            scr.setSimpleObjectProperty(Me.rdoXml)

            scr.setSimpleObjectProperty(Me.lblPath)
            scr.setSimpleObjectProperty(Me.grp)

            scr.setSimpleObjectProperty(Me.grpWhere)
            scr.setSimpleObjectProperty(Me.txtWhere11)
            scr.setSimpleObjectProperty(Me.txtWhere12)
            scr.setSimpleObjectProperty(Me.txtWhere21)
            scr.setSimpleObjectProperty(Me.txtWhere22)
            scr.setSimpleObjectProperty(Me.txtWhere31)
            scr.setSimpleObjectProperty(Me.txtWhere32)
            scr.setSimpleObjectProperty(Me.txtWhere41)
            scr.setSimpleObjectProperty(Me.txtWhere42)
            scr.setSimpleObjectProperty(Me.txtWhere51)
            scr.setSimpleObjectProperty(Me.txtWhere52)
            scr.setSimpleObjectProperty(Me.cboWhere11)
            scr.setSimpleObjectProperty(Me.cboWhere12)
            scr.setSimpleObjectProperty(Me.cboWhere21)
            scr.setSimpleObjectProperty(Me.cboWhere22)
            scr.setSimpleObjectProperty(Me.cboWhere31)
            scr.setSimpleObjectProperty(Me.cboWhere32)
            scr.setSimpleObjectProperty(Me.cboWhere41)
            scr.setSimpleObjectProperty(Me.cboWhere42)
            scr.setSimpleObjectProperty(Me.cboWhere51)
            scr.setSimpleObjectProperty(Me.cboWhere52)
            scr.setSimpleObjectProperty(Me.lblWhere1)
            scr.setSimpleObjectProperty(Me.lblWhere2)
            scr.setSimpleObjectProperty(Me.lblWhere3)
            scr.setSimpleObjectProperty(Me.lblWhere4)
            scr.setSimpleObjectProperty(Me.lblWhere5)
            '#625 2007/08/23 Toだけの時にToの文字がでない　start
            If txtWhere11.Visible = True Then
                If txtWhere11.Visible = True And txtWhere12.Visible = True Then
                    lblFrom1.Visible = True
                Else
                    lblFrom1.Visible = False
                End If
            Else
                If cboWhere11.Visible = True And cboWhere12.Visible = True Then
                    lblFrom1.Visible = True
                Else
                    lblFrom1.Visible = False
                End If
            End If
            If txtWhere21.Visible = True Then
                If txtWhere21.Visible = True And txtWhere22.Visible = True Then
                    lblFrom2.Visible = True
                Else
                    lblFrom2.Visible = False
                End If
            Else
                If cboWhere21.Visible = True And cboWhere22.Visible = True Then
                    lblFrom2.Visible = True
                Else
                    lblFrom2.Visible = False
                End If
            End If
            If txtWhere31.Visible = True Then
                If txtWhere31.Visible = True And txtWhere32.Visible = True Then
                    lblFrom3.Visible = True
                Else
                    lblFrom3.Visible = False
                End If
            Else
                If cboWhere31.Visible = True And cboWhere32.Visible = True Then
                    lblFrom3.Visible = True
                Else
                    lblFrom3.Visible = False
                End If
            End If
            If txtWhere41.Visible = True Then
                If txtWhere41.Visible = True And txtWhere42.Visible = True Then
                    lblFrom4.Visible = True
                Else
                    lblFrom4.Visible = False
                End If
            Else
                If cboWhere41.Visible = True And cboWhere42.Visible = True Then
                    lblFrom4.Visible = True
                Else
                    lblFrom4.Visible = False
                End If
            End If
            If txtWhere51.Visible = True Then
                If txtWhere51.Visible = True And txtWhere52.Visible = True Then
                    lblFrom5.Visible = True
                Else
                    lblFrom5.Visible = False
                End If
            Else
                If cboWhere51.Visible = True And cboWhere52.Visible = True Then
                    lblFrom5.Visible = True
                Else
                    lblFrom5.Visible = False
                End If
            End If
            
            ' Filled after visibility is settled, because only visible combos are loaded.
            Call setWhereComboBox()

            ' initWriteXml prepares the settings file for the setEditValue and xmlFileMake calls
            ' in setSetFileInfo; getSetFileInfo reads from it right after.
            GnXml = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, GnSetFile))
            GnXml.initWriteXml()

            Call getSetFileInfo()
            ' This start entry pairs with the end entry written in OnClosing.
            info.setProcHistory(Me.Text, Me.Text & "画面開始", 0)
        Catch ex As Exception
            MsgBox("画面作成処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Public Overridable Sub getSetFileInfo()
        ' An empty or unrecognised saved type selects CSV. The saved path is restored only when a
        ' type was saved, so a path stored without a type is ignored; any error, such as GnXml not
        ' being set, is ignored and leaves the controls as they were.
        Try
            Dim DefType As String = GnXml.getValue(info.USER_CODE, DataID, c_OUT_TYPE)
            If DefType = String.Empty Then
                rdoCsv.Checked = True
            ElseIf DefType.ToUpper = "CSV" Then
                rdoCsv.Checked = True
            ElseIf DefType.ToUpper = "FIX" Then
                rdoFix.Checked = True
            Else
                rdoCsv.Checked = True
            End If
            Dim FileName As String = GnXml.getValue(info.USER_CODE, DataID, c_OUT_FILE)
            If DefType = String.Empty Then
                txtOutPath.Text = ""
            Else
                txtOutPath.Text = FileName
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Overridable Sub setSetFileInfo()
        ' Any state other than fixed length, including the XML option, is saved as CSV, under the
        ' same USER_CODE and DataID keys that getSetFileInfo reads; xmlFileMake runs after both
        ' values are set.
        Try
            If rdoCsv.Checked = True Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "CSV")
            ElseIf rdoFix.Checked = True Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "FIX")
            Else
                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "CSV")
            End If
            GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_FILE, txtOutPath.Text)

            GnXml.xmlFileMake()
        Catch ex As Exception

        End Try
    End Sub

    Public Overridable Sub setWhereComboBox()
        ' Handlers are detached first so clearing and refilling does not fire SelectedIndexChanged
        ' and copy text into the To boxes; they are attached again at the end.
        Try
            Call setcboWhereEvent(False)
            cboWhere11.Items.Clear()
            cboWhere12.Items.Clear()
            cboWhere21.Items.Clear()
            cboWhere22.Items.Clear()
            cboWhere31.Items.Clear()
            cboWhere32.Items.Clear()
            cboWhere41.Items.Clear()
            cboWhere42.Items.Clear()
            cboWhere51.Items.Clear()
            cboWhere52.Items.Clear()
            ' Windows の CB_RESETCONTENT は入力欄の文字も消すが、Mono の Items.Clear は残す（デザイナの "0" が条件になる）
            For Each cbo As ComboBox In New ComboBox() {cboWhere11, cboWhere12, cboWhere21, cboWhere22, cboWhere31, cboWhere32, cboWhere41, cboWhere42, cboWhere51, cboWhere52}
                cbo.Text = String.Empty
            Next
            ' Only the From combo is loaded by the controller; its To partner gets a copy of the
            ' same items so both ends offer the same choices. A hidden From combo leaves both
            ' boxes of the row empty.
            If cboWhere11.Visible = True Then
                scr.setComboBoxItem(cboWhere11.Name, cboWhere11, Nothing)
                If cboWhere12.Visible = True Then
                    Dim itrs As Integer
                    For itrs = 0 To cboWhere11.Items.Count - 1
                        cboWhere12.Items.Add(cboWhere11.Items(itrs))
                    Next
                End If
            End If
            If cboWhere21.Visible = True Then
                scr.setComboBoxItem(cboWhere21.Name, cboWhere21, Nothing)

                If cboWhere22.Visible = True Then
                    Dim itrs As Integer
                    For itrs = 0 To cboWhere21.Items.Count - 1
                        cboWhere22.Items.Add(cboWhere21.Items(itrs))
                    Next
                End If
            End If
            If cboWhere31.Visible = True Then
                scr.setComboBoxItem(cboWhere31.Name, cboWhere31, Nothing)

                If cboWhere32.Visible = True Then
                    Dim itrs As Integer
                    For itrs = 0 To cboWhere31.Items.Count - 1
                        cboWhere32.Items.Add(cboWhere31.Items(itrs))
                    Next
                End If
            End If
            If cboWhere41.Visible = True Then
                scr.setComboBoxItem(cboWhere41.Name, cboWhere41, Nothing)

                If cboWhere42.Visible = True Then
                    Dim itrs As Integer
                    For itrs = 0 To cboWhere41.Items.Count - 1
                        cboWhere42.Items.Add(cboWhere41.Items(itrs))
                    Next
                End If
            End If
            If cboWhere51.Visible = True Then
                scr.setComboBoxItem(cboWhere51.Name, cboWhere51, Nothing)

                If cboWhere52.Visible = True Then
                    Dim itrs As Integer
                    For itrs = 0 To cboWhere51.Items.Count - 1
                        cboWhere52.Items.Add(cboWhere51.Items(itrs))
                    Next
                End If
            End If
            Call setcboWhereEvent(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Public Overridable Function makeSQLWhere(ByRef WHash As WeldeVio.IT2EXHashTable) As Boolean
        ' Adds conditions to the caller's hash and returns True unless an exception occurs.
        ' Interactive mode checks each of the five rows in this order: text pair as a range,
        ' single text, combo pair as a range, single combo; text boxes win when both kinds are
        ' visible, and a row with nothing visible adds nothing.
        Try
            '条件設定
            If blnResultDisp = True Then

                If txtWhere11.Visible = True And txtWhere12.Visible = True Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere11, txtWhere11.Name, txtWhere12, txtWhere12.Name, WHash)
                ElseIf txtWhere11.Visible = True And txtWhere12.Visible = False Then
                    scr.setDBWhereHashWithTextBox(txtWhere11, txtWhere11.Name, WHash, "")
                ElseIf cboWhere11.Visible = True And cboWhere12.Visible = True Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere11, cboWhere11.Name, cboWhere12, cboWhere12.Name, WHash)
                ElseIf cboWhere11.Visible = True And cboWhere12.Visible = False Then
                    scr.setDBWhereHashWithComboBox(cboWhere11, cboWhere11.Name, WHash, "")
                End If
                If txtWhere21.Visible = True And txtWhere22.Visible = True Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere21, txtWhere21.Name, txtWhere22, txtWhere22.Name, WHash)
                ElseIf txtWhere21.Visible = True And txtWhere22.Visible = False Then
                    scr.setDBWhereHashWithTextBox(txtWhere21, txtWhere21.Name, WHash, "")
                ElseIf cboWhere21.Visible = True And cboWhere22.Visible = True Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere21, cboWhere21.Name, cboWhere22, cboWhere22.Name, WHash)
                ElseIf cboWhere21.Visible = True And cboWhere22.Visible = False Then
                    scr.setDBWhereHashWithComboBox(cboWhere21, cboWhere21.Name, WHash, "")
                End If
                If txtWhere31.Visible = True And txtWhere32.Visible = True Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere31, txtWhere31.Name, txtWhere32, txtWhere32.Name, WHash)
                ElseIf txtWhere31.Visible = True And txtWhere32.Visible = False Then
                    scr.setDBWhereHashWithTextBox(txtWhere31, txtWhere31.Name, WHash, "")
                ElseIf cboWhere31.Visible = True And cboWhere32.Visible = True Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere31, cboWhere31.Name, cboWhere32, cboWhere32.Name, WHash)
                ElseIf cboWhere31.Visible = True And cboWhere32.Visible = False Then
                    scr.setDBWhereHashWithComboBox(cboWhere31, cboWhere31.Name, WHash, "")
                End If
                If txtWhere41.Visible = True And txtWhere42.Visible = True Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere41, txtWhere41.Name, txtWhere42, txtWhere42.Name, WHash)
                ElseIf txtWhere41.Visible = True And txtWhere42.Visible = False Then
                    scr.setDBWhereHashWithTextBox(txtWhere41, txtWhere41.Name, WHash, "")
                ElseIf cboWhere41.Visible = True And cboWhere42.Visible = True Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere41, cboWhere41.Name, cboWhere42, cboWhere42.Name, WHash)
                ElseIf cboWhere41.Visible = True And cboWhere42.Visible = False Then
                    scr.setDBWhereHashWithComboBox(cboWhere41, cboWhere41.Name, WHash, "")
                End If
                If txtWhere51.Visible = True And txtWhere52.Visible = True Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere51, txtWhere51.Name, txtWhere52, txtWhere52.Name, WHash)
                ElseIf txtWhere51.Visible = True And txtWhere52.Visible = False Then
                    scr.setDBWhereHashWithTextBox(txtWhere51, txtWhere51.Name, WHash, "")
                ElseIf cboWhere51.Visible = True And cboWhere52.Visible = True Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere51, cboWhere51.Name, cboWhere52, cboWhere52.Name, WHash)
                ElseIf cboWhere51.Visible = True And cboWhere52.Visible = False Then
                    scr.setDBWhereHashWithComboBox(cboWhere51, cboWhere51.Name, WHash, "")
                End If
            Else
                ' Scheduled mode ignores every box and adds one condition on the column named by
                ' RECVDATE, compared with StartDate using >=.
                scr.setDBWhereHash(RecvColn, 3, StartDate, WHash, ">=")
            End If

            makeSQLWhere = True
        Catch ex As Exception
            ' On failure the return is False; the callers in this form ignore the return value and
            ' carry on with whatever conditions were already added.
            MsgBox("印刷処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            makeSQLWhere = False
        End Try
    End Function

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Any toolbar button closes the form; the clicked button is not checked.
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Prefills the dialog with the current path; the text box only changes when the dialog
            ' leaves a non-empty FileName.
            If txtOutPath.Text <> String.Empty Then
                SaveFileDialog1.FileName = txtOutPath.Text
            End If
            SaveFileDialog1.ShowDialog()
            If SaveFileDialog1.FileName <> String.Empty Then
                txtOutPath.Text = SaveFileDialog1.FileName
            End If
        Catch ex As Exception

        End Try
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Settings are saved only once OutPutProc has run in this session, so opening and
            ' closing without output keeps the stored values.
            If DataOutFlg = True Then
                setSetFileInfo()
            End If
            info.setProcHistory(Me.Text, Me.Text & "画面終了", 0)

            '-------------------------------------
            'イベント解除
            '-------------------------------------
            'リーブイベント解除
            txtWhere11.setLeaveEvent(False)
            txtWhere12.setLeaveEvent(False)
            txtWhere21.setLeaveEvent(False)
            txtWhere22.setLeaveEvent(False)
            txtWhere31.setLeaveEvent(False)
            txtWhere32.setLeaveEvent(False)
            txtWhere41.setLeaveEvent(False)
            txtWhere42.setLeaveEvent(False)
            txtWhere51.setLeaveEvent(False)
            txtWhere52.setLeaveEvent(False)

            cboWhere11.setLeaveEvent(False)
            cboWhere12.setLeaveEvent(False)
            cboWhere21.setLeaveEvent(False)
            cboWhere22.setLeaveEvent(False)
            cboWhere31.setLeaveEvent(False)
            cboWhere32.setLeaveEvent(False)
            cboWhere41.setLeaveEvent(False)
            cboWhere42.setLeaveEvent(False)
            cboWhere51.setLeaveEvent(False)
            cboWhere52.setLeaveEvent(False)

        Catch ex As Exception

        End Try
    End Sub


    '待機ダイアログ
    Sub ShowWaitDisplay()
        Try
            ' Uses the public Wait field, which is separate from the local dialog in OutPutProc,
            ' so derived forms can wrap their own work; closeWaitDisplay ends it.
            Wait = New clsThreadDisplay()
            Wait.DisplayStartProc()
        Catch ex As Exception

        End Try
    End Sub
    Sub closeWaitDisplay()
        Try
            ' Errors, including Wait being Nothing, are ignored, so calling this twice has no
            ' effect the second time.
            Wait.DisplayEndProc()
            Wait = Nothing
        Catch ex As Exception

        End Try
    End Sub

    '待機ダイアログ
    Public Wait As clsThreadDisplay


    Public Overridable Sub setcboWhereEvent(ByVal EventFlg As Boolean)
        ' The Handles clauses already subscribe each From combo once; a False call followed by a
        ' True call removes and re-adds one subscription, keeping one. Calling True without a
        ' prior False would run each handler twice per selection. Only the From combos are wired;
        ' the To combos have no handler.
        If EventFlg = True Then
            AddHandler cboWhere11.SelectedIndexChanged, AddressOf Me.cboWhere11_SelectedIndexChanged
            AddHandler cboWhere21.SelectedIndexChanged, AddressOf Me.cboWhere21_SelectedIndexChanged
            AddHandler cboWhere31.SelectedIndexChanged, AddressOf Me.cboWhere31_SelectedIndexChanged
            AddHandler cboWhere41.SelectedIndexChanged, AddressOf Me.cboWhere41_SelectedIndexChanged
            AddHandler cboWhere51.SelectedIndexChanged, AddressOf Me.cboWhere51_SelectedIndexChanged


        Else
            RemoveHandler cboWhere11.SelectedIndexChanged, AddressOf Me.cboWhere11_SelectedIndexChanged
            RemoveHandler cboWhere21.SelectedIndexChanged, AddressOf Me.cboWhere21_SelectedIndexChanged
            RemoveHandler cboWhere31.SelectedIndexChanged, AddressOf Me.cboWhere31_SelectedIndexChanged
            RemoveHandler cboWhere41.SelectedIndexChanged, AddressOf Me.cboWhere41_SelectedIndexChanged
            RemoveHandler cboWhere51.SelectedIndexChanged, AddressOf Me.cboWhere51_SelectedIndexChanged

        End If
    End Sub

    Private Sub cboWhere11_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWhere11.SelectedIndexChanged
        cboWhere11select2cbowhere12()
    End Sub
    Public Overridable Sub cboWhere11select2cbowhere12()
        ' Copies the From choice into an empty To box, so a single selection becomes a one-value
        ' range; a To value already entered is kept. Derived forms can override this and the four
        ' matching methods below.
        If cboWhere12.Text = "" Then cboWhere12.Text = cboWhere11.Text
    End Sub

    Private Sub cboWhere21_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWhere21.SelectedIndexChanged
        cboWhere21select2cbowhere22()
    End Sub
    '*****20080911*****運用テスト指摘票#689　start**************************
    Public Overridable Sub cboWhere21select2cbowhere22()
        If cboWhere22.Text = "" Then cboWhere22.Text = cboWhere21.Text
    End Sub

    Private Sub cboWhere31_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWhere31.SelectedIndexChanged
        Call cboWhere31select2cbowhere32()
    End Sub
    Public Overridable Sub cboWhere31select2cbowhere32()
        If cboWhere32.Text = "" Then cboWhere32.Text = cboWhere31.Text
    End Sub

    Private Sub cboWhere41_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWhere41.SelectedIndexChanged
        Call cboWhere41select2cbowhere42()
    End Sub
    Public Overridable Sub cboWhere41select2cbowhere42()
        If cboWhere42.Text = "" Then cboWhere42.Text = cboWhere41.Text
    End Sub

    Private Sub cboWhere51_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWhere51.SelectedIndexChanged
        Call cboWhere51select2cbowhere52()
    End Sub
    Public Overridable Sub cboWhere51select2cbowhere52()
        If cboWhere52.Text = "" Then cboWhere52.Text = cboWhere51.Text
    End Sub
    '*****20080911*******運用テスト指摘票#689　end**************************
    Public Function SetScheduler(ByVal DataID As String, ByVal outPath As String, ByVal setStartDate As String) As Boolean
        Dim ds As New DataSet
        Try
            ' Prepares the form for an unattended run; False means the schedule file, its SCHEDULE
            ' table or a row for DataID is missing, or an exception occurred. DataID is set first
            ' so Display restores settings under the scheduled ID.
            Me.DataID = DataID
            StartDate = setStartDate
            Dim DefFile As String = info.DIR_XML & c_SCHEDULE_OUTPUT
            If System.IO.File.Exists(DefFile) = False Then
                Return False
            End If

            ds.ReadXml(DefFile)
            If ds.Tables.Contains("SCHEDULE") = False Then
                Return False
            End If

            Dim sele As String
            Dim Rows() As DataRow
            sele = "DATA_ID = '" & DataID & "'"
            Rows = ds.Tables("SCHEDULE").Select(sele)
            ' DataTable.Select returns an empty array rather than Nothing when no row matches, so
            ' the length check is what rejects an unknown ID; only the first matching row is used.
            If IsNothing(Rows) = True Then
                Return False
            End If
            If Rows.Length = 0 Then
                Return False
            End If

            ' DISP picks the screen definition that Display loads, and RECVDATE names the column
            ' that makeSQLWhere compares with StartDate.
            DISPLAY_ID = CType(Rows(0)("DISP"), String)
            RecvColn = CType(Rows(0)("RECVDATE"), String)
            Call Display()
            ' Set after Display so it overrides the path restored from saved settings.
            txtOutPath.Text = outPath
            ' Cleared last: from here on makeSQLWhere uses the start date, getOutData skips the
            ' user code condition and OutPutProc shows no completion box.
            blnResultDisp = False
            SetScheduler = True
        Catch ex As Exception
            SetScheduler = False
        End Try
    End Function
    Public Overridable Function getOutDataPTG()
        Dim strSQL As String
        Dim result As String
        Dim PtgID As String
        Dim outField As String
        Dim OutRow As DataRow
        '#1154 2008/12/24 繰返し回数より大きな回数のデータがある場合メッセージ表示
        OverLoopCnt = False
        Try
            ' OutDs starts empty; the Return False paths before the query leave it without a
            ' table.
            OutDs = New DataSet
            Dim engine As String = scr.getExtraValue("ENGINE_NAME")
            Dim Table As String = scr.getExtraValue("DATA_OUT_TABLE")
            Dim engObj As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(engine)
            If engObj.engineStatus = False Then
                engObj.engineStart(True)
            End If

            Dim where As New WeldeVio.IT2EXHashTable
            Dim ParaHash As New WeldeVio.IT2EXHashTable

            ' Unlike getOutData, the chain and user code conditions are always added, in scheduled
            ' runs too.
            scr.setDBWhereHashChainCode(Table, where)
            scr.setDBWhereHashUserCode(Table, where)

            Call makeSQLWhere(where)

            Dim filename As String
            Dim DefDs As New DataSet
            Dim psID As String

            ' CSV reads OUT_PTB_USR or OUT_PTS_USR and fixed length reads the matching _USR_FIX
            ' file; both formats fall back to the same _DEF file when the user file is absent, and
            ' with neither file present the fetch returns False.
            Select Case InputType
                Case 1
                    Select Case DataID
                        Case c_DataID_PriceTag
                            '価格タグ一覧利用者定義
                            filename = c_OUT_PTB_USR
                            '価格タグ一覧デフォルト
                            PtgID = c_OUT_PTB_DEF
                        Case c_DataID_PricePts
                            '価格改定リスト利用者定義
                            filename = c_OUT_PTS_USR
                            '価格改定リストデフォルト
                            PtgID = c_OUT_PTS_DEF
                    End Select
                Case 2
                    Select Case DataID
                        Case c_DataID_PriceTag
                            filename = c_OUT_PTB_USR_FIX
                            PtgID = c_OUT_PTB_DEF
                        Case c_DataID_PricePts
                            filename = c_OUT_PTS_USR_FIX
                            PtgID = c_OUT_PTS_DEF
                    End Select
            End Select
            '利用者定義ファイルの有無
            result = System.IO.Path.Combine(info.DIR_CHAIN_XML, filename)
            If System.IO.File.Exists(result) = False Then
                result = System.IO.Path.Combine(info.DIR_CHAIN_XML, PtgID)
                If System.IO.File.Exists(result) = False Then
                    Return False
                End If
            End If
            DefDs = New DataSet
            DefDs.ReadXml(result)

            'LoopInfo取得
            If DefDs.Tables.Contains("LOOP_INFO") = False Then
                Return False
            End If
            ' Only the first LOOP_INFO row is read; BARCODE_LOOP and PRINT_LOOP give the number of
            ' barcode and print slots in each output row.
            Dim LoopRows() As DataRow = DefDs.Tables("LOOP_INFO").Select
            If IsNothing(LoopRows) = True Then
                Return False
            End If
            If LoopRows.Length = 0 Then
                Return False
            End If
            'BarcodeLoop・PrintLoop追加
            Dim BarcodeLoop, PrintLoop As Integer
            BarcodeLoop = LoopRows(0)("BARCODE_LOOP")
            PrintLoop = LoopRows(0)("PRINT_LOOP")
            ' One alias pair is built per slot, all reading the same two loop columns, so every
            ' joined row carries its own barcode in BN01 through BNnn; slots 1 to 9 are
            ' zero-padded. With BARCODE_LOOP 2 and PRINT_LOOP 1 the list is BN01, BI01, BN02,
            ' BI02, PN01, PI01 over PTL_BARCODE_NO, PTL_BARCODE_INFO, PTL_PRINT_NO and
            ' PTL_PRINT_INFO.
            For i As Integer = 1 To BarcodeLoop
                If i = 1 Then
                    outField += "PTL_BARCODE_NO AS BN01,PTL_BARCODE_INFO AS BI01"
                Else
                    Select Case i
                        Case 1 To 9
                            outField += ",PTL_BARCODE_NO AS BN0" & i.ToString & ",PTL_BARCODE_INFO AS BI0" & i.ToString
                        Case Else
                            outField += ",PTL_BARCODE_NO AS BN" & i.ToString & ",PTL_BARCODE_INFO AS BI" & i.ToString
                    End Select

                End If
            Next

            For i As Integer = 1 To PrintLoop
                ' The leading comma is dropped only for the very first alias, which is PN01 when
                ' there are no barcode slots.
                If BarcodeLoop = 0 And i = 1 Then
                    outField += "PTL_PRINT_NO AS PN01,PTL_PRINT_INFO AS PI01"
                Else

                    Select Case i
                        Case 1 To 9
                            outField += ",PTL_PRINT_NO AS PN0" & i.ToString & ",PTL_PRINT_INFO AS PI0" & i.ToString
                        Case Else
                            outField += ",PTL_PRINT_NO AS PN" & i.ToString & ",PTL_PRINT_INFO AS PI" & i.ToString

                    End Select

                End If
            Next
            ' outField starts as Nothing, which compares equal to String.Empty, so with both loop
            ' counts 0 the query selects only the join columns.
            If outField = String.Empty Then
                outField = "SELECT * FROM PRICETAG_BASIS LEFT JOIN PRICETAG_LOOP ON PRICETAG_BASIS.PTB_INDEX = PRICETAG_LOOP.PTL_INDEX "
            Else
                outField = "SELECT " & outField & ",* FROM PRICETAG_BASIS LEFT JOIN PRICETAG_LOOP ON PRICETAG_BASIS.PTB_INDEX = PRICETAG_LOOP.PTL_INDEX "
            End If
            ' strSQL is still Nothing here; the text built from the condition hash is placed
            ' between the join and the ORDER BY.
            Dim sel As New ZenmeRa.clsSQLEdit
            strSQL = sel.makeSQLWhere(where, strSQL)
            ' Ordering by PTB_INDEX keeps all loop rows of one basis record together, which the
            ' collapse loop below depends on: it closes a group as soon as the index changes.
            outField += strSQL & " ORDER BY PTB_INDEX, PTL_LOOP_NO, PTL_LOOP_TYPE"

            Dim sourDs As New DataSet
            Dim destTb As New DataTable
            Dim BrInx As String = String.Empty
            engObj.getDataDataSet(sourDs, Table, outField)
            ' Clone copies only the schema, so destTb has the same alias columns as the query
            ' result.
            destTb = sourDs.Tables(0).Clone

            ' Added before the row check, so an empty result reaches OutPutProc as a zero-row
            ' table.
            OutDs.Tables.Add(destTb)

            Dim rows() As DataRow
            rows = sourDs.Tables(0).Select
            If rows.Length = 0 Then
                Return False
            End If
            'とりあえず先頭データ
            Dim num, PtgNum As Integer
            ' num and PtgNum count the barcode and print slots filled for the current group. The
            ' group's first row becomes OutRow, and its own values already sit in slot 1 of its
            ' type, so a barcode row starts at num 1 while a print row sets PtgNum 1 and num 0.
            num = 1
            PtgNum = 0
            OutRow = sourDs.Tables(0).Rows(0)
            BrInx = sourDs.Tables(0).Rows(0)("PTB_INDEX")
            ' A first row with no loop type fills no loop slot. A LEFT JOIN gives such a row when a
            ' basis record has no loop rows.
            If System.DBNull.Value Is sourDs.Tables(0).Rows(0)("PTL_LOOP_TYPE") Then
                psID = String.Empty
            Else
                psID = sourDs.Tables(0).Rows(0)("PTL_LOOP_TYPE")
            End If
            If psID = "1" Then PtgNum = 1 : num = 0

            '価格タグ一覧データへ出力
            For i As Integer = 1 To sourDs.Tables(0).Select.Length - 1
                '同じ価格タグ一覧か・出力へ
                If BrInx = sourDs.Tables(0).Rows(i)("PTB_INDEX") Then
                    'バーコードLOOP
                    If sourDs.Tables(0).Rows(i).Item("PTL_LOOP_TYPE") = "0" Then
                        '#1154 2008/12/24 繰返し回数より大きな回数のデータがある場合メッセージ表示 start
                        If num >= BarcodeLoop Then
                            '警告対象データありフラグ
                            OverLoopCnt = True
                        Else
                            ' Slot num takes this row's barcode from its BN01 and BI01; once the
                            ' count equals BARCODE_LOOP the row is dropped and OverLoopCnt set.
                            ' With BARCODE_LOOP 2 and barcodes A, B, C for one index, BN01 is A,
                            ' BN02 is B and C is dropped with the flag set.
                            num = num + 1
                            Select Case num
                                Case 1 To 9
                                    OutRow("BN0" & num.ToString) = sourDs.Tables(0).Rows(i).Item("BN01")
                                    OutRow("BI0" & num.ToString) = sourDs.Tables(0).Rows(i).Item("BI01")
                                Case Else
                                    OutRow("BN" & num.ToString) = sourDs.Tables(0).Rows(i).Item("BN01")
                                    OutRow("BI" & num.ToString) = sourDs.Tables(0).Rows(i).Item("BI01")
                            End Select
                        End If
                    End If
                    'プリントLOOP
                    If sourDs.Tables(0).Rows(i).Item("PTL_LOOP_TYPE") = "1" Then
                        '#1154 2008/12/24 繰返し回数より大きな回数のデータがある場合メッセージ表示 end
                        If PtgNum >= PrintLoop Then
                            '警告対象データありフラグ
                            OverLoopCnt = True
                        Else
                            ' Print rows follow the same rule against PRINT_LOOP, copying this
                            ' row's PN01 and PI01 into slot PtgNum.
                            PtgNum = PtgNum + 1
                            Select Case PtgNum
                                Case 1 To 9
                                    OutRow("PN0" & PtgNum.ToString) = sourDs.Tables(0).Rows(i).Item("PN01")
                                    OutRow("PI0" & PtgNum.ToString) = sourDs.Tables(0).Rows(i).Item("PI01")
                                Case Else
                                    OutRow("PN" & PtgNum.ToString) = sourDs.Tables(0).Rows(i).Item("PN01")
                                    OutRow("PI" & PtgNum.ToString) = sourDs.Tables(0).Rows(i).Item("PI01")
                            End Select
                        End If
                    End If
                Else
                    ' The index changed: slots past the filled counts still hold the first row's
                    ' values repeated by the aliases, or its other-type loop columns, so they are
                    ' blanked before the row is copied into destTb.
                    For n As Integer = num + 1 To BarcodeLoop

                        Select Case n

                            Case 1 To 9
                                OutRow("BN0" & n.ToString) = String.Empty
                                OutRow("BI0" & n.ToString) = String.Empty
                            Case Else
                                OutRow("BN" & n.ToString) = String.Empty
                                OutRow("BI" & n.ToString) = String.Empty

                        End Select

                    Next

                    For k As Integer = PtgNum + 1 To PrintLoop

                        Select Case k

                            Case 1 To 9
                                OutRow("PN0" & k.ToString) = String.Empty
                                OutRow("PI0" & k.ToString) = String.Empty
                            Case Else
                                OutRow("PN" & k.ToString) = String.Empty
                                OutRow("PI" & k.ToString) = String.Empty

                        End Select

                    Next

                    destTb.ImportRow(OutRow)
                    ' The new group's first row is counted with the same rule as the very first
                    ' group.
                    OutRow = sourDs.Tables(0).Rows(i)
                    BrInx = sourDs.Tables(0).Rows(i)("PTB_INDEX")
                    num = 1
                    PtgNum = 0

                    If System.DBNull.Value Is sourDs.Tables(0).Rows(i)("PTL_LOOP_TYPE") Then
                        psID = String.Empty
                    Else
                        psID = sourDs.Tables(0).Rows(i)("PTL_LOOP_TYPE")
                    End If
                    If psID = "1" Then PtgNum = 1 : num = 0
                End If
            Next
            ' The last group is never closed inside the loop, so its unused slots are blanked and
            ' it is imported here.
            For j As Integer = num + 1 To BarcodeLoop

                Select Case j

                    Case 1 To 9
                        OutRow("BN0" & j.ToString) = String.Empty
                        OutRow("BI0" & j.ToString) = String.Empty
                    Case Else
                        OutRow("BN" & j.ToString) = String.Empty
                        OutRow("BI" & j.ToString) = String.Empty

                End Select

            Next

            For j As Integer = PtgNum + 1 To PrintLoop

                Select Case j

                    Case 1 To 9
                        OutRow("PN0" & j.ToString) = String.Empty
                        OutRow("PI0" & j.ToString) = String.Empty
                    Case Else
                        OutRow("PN" & j.ToString) = String.Empty
                        OutRow("PI" & j.ToString) = String.Empty

                End Select

            Next

            destTb.ImportRow(OutRow)

        Catch ex As Exception
            ' The error is shown here and then rethrown, so OutPutProc reports it again and
            ' returns False.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Throw
        End Try
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is off while a hook runs and restored in Finally on every path. Only
            ' exact F1 to F12 values match, so a modified key such as Shift+F1 falls through to
            ' the base; handled keys return True and go no further. An exception shows a message
            ' and returns False.
            Me.KeyPreview = False

            Select Case keyData
                Case Keys.F1
                    KEY_F1_Press()
                    Return True
                Case Keys.F2
                    KEY_F2_Press()
                    Return True
                Case Keys.F3
                    KEY_F3_Press()
                    Return True
                Case Keys.F4
                    KEY_F4_Press()
                    Return True
                Case Keys.F5
                    KEY_F5_Press()
                    Return True
                Case Keys.F6
                    KEY_F6_Press()
                    Return True
                Case Keys.F7
                    KEY_F7_Press()
                    Return True
                Case Keys.F8
                    KEY_F8_Press()
                    Return True
                Case Keys.F9
                    KEY_F9_Press()
                    Return True
                Case Keys.F10
                    KEY_F10_Press()
                    Return True
                Case Keys.F11
                    KEY_F11_Press()
                    Return True
                Case Keys.F12
                    KEY_F12_Press()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function
    ''' <summary>
    ''' The F1 to F11 hooks and the page hooks do nothing here and exist for derived forms to
    ''' override; PageUp and PageDown are not routed by ProcessCmdKey.
    ''' </summary>
    Public Overridable Sub KEY_F1_Press()

    End Sub
    Public Overridable Sub KEY_F2_Press()

    End Sub
    Public Overridable Sub KEY_F3_Press()

    End Sub
    Public Overridable Sub KEY_F4_Press()

    End Sub
    Public Overridable Sub KEY_F5_Press()

    End Sub
    Public Overridable Sub KEY_F6_Press()

    End Sub
    Public Overridable Sub KEY_F7_Press()

    End Sub
    Public Overridable Sub KEY_F8_Press()

    End Sub
    Public Overridable Sub KEY_F9_Press()

    End Sub
    Public Overridable Sub KEY_F10_Press()

    End Sub
    Public Overridable Sub KEY_F11_Press()

    End Sub

    Public Overridable Sub KEY_F12_Press()
        ' F12 closes the form by default, which runs OnClosing and may save the output settings.
        Me.Close()
    End Sub

    Public Overridable Sub KEY_PageUp_Press()

    End Sub
    Public Overridable Sub KEY_PageDown_Press()

    End Sub
    '########## #688 2007/09/11 1行何ＳＥＴかＬＯＯＰＣＮＴＯＵＴが超える場合に警告 start ##########
    Private Function unit_X_10(ByVal dbDataUnit As Object) As Integer
        ' Rounds to one decimal place and scales by ten; DBNull and non-numeric input give 0, the
        ' latter because the function ends without a return value. Math.Round on a Decimal rounds
        ' halves to even: 1.25 becomes 1.2 and then 12, 1.35 becomes 1.4 and then 14. A result
        ' beyond Int32 range makes Convert.ToInt32 throw, and the exception is rethrown.
        Try
            If IsDBNull(dbDataUnit) Then
                Return 0
            End If

            If IsNumeric(dbDataUnit) Then
                Dim rtn As Decimal
                rtn = Math.Round(CType(dbDataUnit, Decimal), 1) * 10
                Return Convert.ToInt32(rtn)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
'########## #688 2007/09/11 1行何ＳＥＴかＬＯＯＰＣＮＴＯＵＴが超える場合に警告 end ##########
