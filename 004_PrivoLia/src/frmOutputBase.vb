' Exports database records to a CSV or fixed-width file, either from the screen or as a scheduled
' run. Display must run first: it builds the screen controller from a per-screen definition file,
' fills the five rows of condition inputs and restores the output type and path last saved for
' this user and data ID. OutPutProc then checks the target path, shows a wait indicator, fetches
' rows into OutDs through getOutData or, for the price-tag and point data IDs, getOutDataPTG, and
' passes that dataset to clsOutputProc for writing. Both fetch methods build their filter through
' makeSQLWhere, which reads the visible condition controls on screen, or adds one start-date
' condition once SetScheduler has set blnResultDisp to False. When the form closes after an output
' attempt, the chosen type and path are saved again.
Option Strict Off
Option Explicit On

Imports IT2ShareInfo.clsShareInfo
Imports WeldeVio
Imports GarleDex.clsScreenCtl

Public Class frmOutputBase

    ''' <summary>
    ''' Shared session data handed to the second constructor; every engine, directory, chain code
    ''' and user code used in this form is read from it.
    ''' </summary>
    Public info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Data ID that keys both the saved output settings and the layout loaded by initOutputProc;
    ''' the price-tag and point IDs send fetching to getOutDataPTG. SetScheduler overwrites it.
    ''' </summary>
    Public DataID As String = "ORD"
    ''' <summary>
    ''' Output writer, created anew on each OutPutProc call and set to Nothing in its Finally block.
    ''' </summary>
    Public Out As clsOutputProc
    ''' <summary>
    ''' Screen controller built by Display; makeSQLWhere, setWhereComboBox and both fetch methods
    ''' use it, so Display must have run before any of them.
    ''' </summary>
    Public scr As GarleDex.clsScreenCtl
    ''' <summary>
    ''' Base name of the screen definition file loaded by Display, which appends ".xml";
    ''' SetScheduler replaces it with the DISP value from the schedule file.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseList"
    ''' <summary>
    ''' Used only as the title of the error messages shown by setWhereComboBox and makeSQLWhere.
    ''' </summary>
    Public DISPLAY_NAME As String = "frmBaseList"
    ''' <summary>
    ''' Settings store for the last output type and path, created in Display, read by getSetFileInfo
    ''' and written by setSetFileInfo.
    ''' </summary>
    Public GnXml As clsGeneralXml
    Public GnSetFile As String = "GN_DATA_OUTPUT_DISPSET.xml"

    ''画面で参照できるように設定
    Public InputType As Integer
    ''' <summary>
    ''' Carries the fetched rows from the fetch methods to the writer; OutPutProc reads Tables(0)
    ''' and sets it to Nothing when it finishes.
    ''' </summary>
    Public OutDs As DataSet
    Public Const c_OUT_TYPE As String = "OUT_TYPE"
    Public Const c_OUT_FILE As String = "OUT_FILE"
    Public Const c_SCHEDULE_OUTPUT As String = "SCHEDULE_OUTPUT.xml"      ''スケジュール設定

    ''' <summary>
    ''' Set at the start of every OutPutProc call, even one that then stops at a check, and tells
    ''' OnClosing to save the settings.
    ''' </summary>
    Public DataOutFlg As Boolean = False
    ''' <summary>
    ''' True when the form is used on screen. SetScheduler sets it to False, which suppresses the
    ''' completion message, drops the user-code condition in getOutData and makes makeSQLWhere add a
    ''' date condition instead of reading the condition controls.
    ''' </summary>
    Public blnResultDisp As Boolean = True                 ''結果メッセージを表示するかの判別
    ''' <summary>
    ''' Both values are set only by SetScheduler and read only by makeSQLWhere when blnResultDisp is
    ''' False, where StartDate is compared with "&gt;=" against the RecvColn column.
    ''' </summary>
    Private StartDate As String                            ''処理開始日時
    Private RecvColn As String                             ''対象カラムテーブル名
    ''処理対象データID************************************************
    Public Const c_DataID_PriceTag As String = "PTB"                ''値札
    Public Const c_DataID_PricePts As String = "PTS"                ''ポイント
    ''データベース設定************************************************
    Public Const c_OUT_PTB_DEF As String = "OUT_PTB_DEF.xml"        ''値札(通常)
    Public Const c_OUT_PTB_USR As String = "OUT_PTB_USR.xml"        ''値札(ユーザー)
    Public Const c_OUT_PTB_USR_FIX As String = "OUT_PTB_USR_FIX.xml"''値札(ユーザー)
    Public Const c_OUT_PTS_DEF As String = "OUT_PTS_DEF.xml"        ''ポイント(通常)
    Public Const c_OUT_PTS_USR As String = "OUT_PTS_USR.xml"        ''ポイント(ユーザー)
    Public Const c_OUT_PTS_USR_FIX As String = "OUT_PTS_USR_FIX.xml"''ポイント(ユーザー)
    ''' <summary>
    ''' Reset by getOutDataPTG and set when a base record has more loop rows of one type than the
    ''' layout has slots for; OutPutProc then shows a warning after writing.
    ''' </summary>
    Public OverLoopCnt As Boolean = False

    ''' <summary>
    ''' Marker files checked by OutPutProc: NonDisplay.xml in the XML directory means no wait
    ''' indicator, and NewDisplay.xml means the external program is started after RunInOut is
    ''' created in the work directory, with that file deleted when output ends.
    ''' </summary>
    Private Const NonDisplayFile As String = "NonDisplay.xml"                      ''旧アプリを閉じるチェックファイル
    Private Const NewDisplayFile As String = "\NewDisplay.xml"                     ''新アプリを閉じるチェックファイル
    Private Const RunInOut As String = "\RunInOut"           ''実行中チェック用ファイル
    Private Const NewDispExe As String = "\IT2newDisp.exe"          ''起動する新アプリケーション

    ''' <summary>
    ''' Indicator used by ShowWaitDisplay and closeWaitDisplay only; OutPutProc keeps its own local
    ''' indicator.
    ''' </summary>
    Public Wait As clsThreadDisplay

#Region " Constractor "
    ''' <summary>
    ''' Leaves info unset; Display, OutPutProc, SetScheduler and OnClosing all read info, so it must
    ''' be assigned before any of them runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub
    ''' <summary>
    ''' The parameter is a reference type, so the form keeps the same shared object the caller
    ''' holds.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()
        Me.InitializeComponent()
        info = paraInfo

    End Sub
#End Region

#Region " メソッド "
    ''' <summary>
    ''' Runs one export. Returns True when it finished, when the XML option was refused or when
    ''' there was no matching data; returns False when a check stops it, the writer fails or an
    ''' exception is caught. The ByRef result ends equal to the return value on every path.
    ''' </summary>
    Public Overridable Function OutPutProc(Optional ByRef result As Boolean = True) As Boolean
        Dim l_Wait As clsThreadDisplay
        ' Both start True, so when an early return happens before the marker files are checked,
        ' the teardown in Finally takes the in-process indicator branch and finds l_Wait still
        ' Nothing.
        Dim outXMLDir As Boolean = True
        Dim outNewXMLDir As Boolean = True


        Try
            ' Set before any check, so OnClosing saves the settings even if this run stops at the
            ' path checks.
            DataOutFlg = True
            result = True

            ''出力ファイルタイプの設定
            If rdoCsv.Checked Then
                InputType = 1                                               'CSV
            ElseIf rdoFix.Checked Then
                InputType = 2                                               'FIX
            ElseIf rdoXml.Checked Then
                MsgBox("ＸＭＬファイルは処理できません", MsgBoxStyle.Exclamation, Me.Text)
                ' Returns True, so refusing the XML option counts as a normal stop and not as a
                ' failure.
                Return True                                                     '処理中断
            End If

            Out = New clsOutputProc(info.CHAIN_CODE, info.USER_CODE, _
                                    info.DIR_CHAIN_XML, info.HISTORY_OBJECT)

            '' 1.レイアウトの初期化（読込）
            If Not Out.initOutputProc(DataID, 1, InputType) Then
                MsgBox("出力レイアウトの設定が行われていません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False
            End If

            ' 2.入力チェック(出力パス)
            ' 2-1.必須チェック
            If txtOutPath.Text = String.Empty Then
                MsgBox("出力ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False    '処理中断
            End If
            ' 2-2.ファイルの存在チェック

            If System.IO.File.Exists(txtOutPath.Text) Then
                If MsgBox("指定したファイルは既に存在します" & vbCrLf & "上書きしてもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then
                    result = False
                    Return False '処理中断
                End If
            End If
            ' File.Exists returns False for a directory, so a path naming an existing folder
            ' passes the check above and is refused here.
            If System.IO.Directory.Exists(txtOutPath.Text) Then
                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False    '処理中断
            End If
            ' 2-3.ディレクトリの存在チェック
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(txtOutPath.Text)) Then
                MsgBox("指定したパスは存在しません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False    ''処理中断
            End If

            ''sql文のwhere句を作る
            Dim WHash As New WeldeVio.IT2EXHashTable
            If grpWhere.Visible Then
                makeSQLWhere(WHash)
                If WHash.Keys.Count = 0 Then
                    If MsgBox("出力条件が指定されていません。" & vbCrLf & _
                        "対象の全データが出力されますがよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "出力条件検査") = MsgBoxResult.No Then
                        ' Cancelling here reports the output as not done.
                        result = False
                        Return False
                    End If
                End If
            End If

            ' The form stays disabled for the whole fetch and write and is enabled again only in
            ' Finally.
            Me.Enabled = False
            ' Chooses the wait indicator: none when NonDisplay.xml exists, otherwise the
            ' in-process clsThreadDisplay, or the external program when NewDisplay.xml exists.
            ' Every teardown block below branches on the same two flags.
            If System.IO.File.Exists(info.DIR_XML & NonDisplayFile) Then
                outXMLDir = False
            End If
            If System.IO.File.Exists(info.DIR_XML & NewDisplayFile) Then
                outNewXMLDir = False
            End If

            If outXMLDir = False Then
            Else
                If outNewXMLDir = True Then
                    '' 待ちを表示する
                    l_Wait = New clsThreadDisplay
                    l_Wait.DisplayStartProc()
                Else
                    '' 待ちを表示する
                    Try
                        ' The run file is created before the program is started; a failure in
                        ' either step is ignored and the output still goes ahead.
                        createRunFile(info.DIR_WK & RunInOut)
                        System.Diagnostics.Process.Start(info.DIR_BIN_NEW & NewDispExe, "1")
                    Catch exin As Exception

                    End Try
                End If
            End If

            ' Both methods replace OutDs with a new DataSet; when a fetch fails or gives up early
            ' it can hold no table at all, and the Tables(0) access below then throws into the
            ' general handler.
            If DataID = c_DataID_PriceTag Or DataID = c_DataID_PricePts Then
                getOutDataPTG()
            Else
                getOutData()
            End If

            ' No rows counts as a normal end: nothing is written, the indicator is closed and True
            ' is returned.
            If OutDs.Tables(0).Rows.Count = 0 Then
                '' 待ちを閉じる
                Try
                    If outXMLDir = False Then
                    Else
                        If outNewXMLDir = False Then
                            System.IO.File.Delete(info.DIR_WK & RunInOut)
                        Else
                            If Not IsNothing(l_Wait) Then
                                l_Wait.DisplayEndProc()
                            End If
                            l_Wait = Nothing
                        End If

                    End If
                Catch exin As Exception

                End Try

                ' Brings the form back to the front after the indicator is closed and before the
                ' message box is shown.
                Me.Activate()

                MsgBox("該当データはありません", MsgBoxStyle.Exclamation, Me.Text)
                Return True ' 正常終了
            End If

            ' Both writers get False as their third argument; a value of InputType other than 1 or
            ' 2 writes nothing and still reaches the completion message.
            Select Case InputType
                Case 1                                                                      'CSV
                    If Out.OutputDS2CSV(OutDs, txtOutPath.Text, False) = False Then
                        '' 待ちを閉じる
                        Try
                            If outXMLDir = False Then
                            Else
                                If outNewXMLDir = False Then
                                    System.IO.File.Delete(info.DIR_WK & RunInOut)
                                Else
                                    If Not IsNothing(l_Wait) Then
                                        l_Wait.DisplayEndProc()
                                    End If
                                    l_Wait = Nothing
                                End If

                            End If
                        Catch exin As Exception

                        End Try

                        Me.Activate()

                        MsgBox("ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Critical, Me.Text)
                        result = False
                        Return False
                    End If
                Case 2                                                                      'FIX
                    If Out.OutputDS2FIX(OutDs, txtOutPath.Text, False) = False Then
                        '' 待ちを閉じる
                        Try
                            If outXMLDir = False Then
                            Else
                                If outNewXMLDir = False Then
                                    System.IO.File.Delete(info.DIR_WK & RunInOut)
                                Else
                                    If Not IsNothing(l_Wait) Then
                                        l_Wait.DisplayEndProc()
                                    End If
                                    l_Wait = Nothing
                                End If

                            End If
                        Catch exin As Exception

                        End Try

                        Me.Activate()

                        MsgBox("ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Critical, Me.Text)
                        result = False
                        Return False
                    End If
            End Select

            '' 待ちを閉じる
            Try
                If outXMLDir = False Then
                Else
                    If outNewXMLDir = False Then
                        System.IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If Not IsNothing(l_Wait) Then
                            l_Wait.DisplayEndProc()
                        End If
                        l_Wait = Nothing
                    End If

                End If
            Catch exin As Exception

            End Try

            Me.Activate()
            ' Lets queued window messages run so the form redraws before the modal message opens.
            System.Windows.Forms.Application.DoEvents()

            ' Scheduled runs skip only the completion message; the over-limit warning below still
            ' appears.
            If blnResultDisp = True Then MsgBox("ファイル出力が完了しました", MsgBoxStyle.Information, Me.Text) '正常終了
            If OverLoopCnt = True Then
                MsgBox("繰返し回数を超えるデータが存在しました", MsgBoxStyle.Exclamation, Me.Text)
            End If
            Return True ' 正常終了
        Catch exIT2 As IT2InOutException
            '' 待ちを閉じる
            Try
                If outXMLDir = False Then
                Else
                    If outNewXMLDir = False Then
                        System.IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If Not IsNothing(l_Wait) Then
                            l_Wait.DisplayEndProc()
                        End If
                        l_Wait = Nothing
                    End If

                End If
            Catch exin As Exception

            End Try

            Me.Activate()

            ' Errors of the IT2InOutException type are shown with their message only; the handler
            ' below adds the stack trace for any other exception.
            MsgBox("ファイル出力処理に失敗しました" & vbCrLf & _
            exIT2.Message, MsgBoxStyle.Exclamation, Me.Text)
            ' No Return follows, so the function yields the Boolean default False, which matches
            ' result.
            result = False
        Catch ex As Exception
            '' 待ちを閉じる
            Try
                If outXMLDir = False Then
                Else
                    If outNewXMLDir = False Then
                        System.IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If Not IsNothing(l_Wait) Then
                            l_Wait.DisplayEndProc()
                        End If
                        l_Wait = Nothing
                    End If

                End If
            Catch exin As Exception

            End Try

            Me.Activate()

            MsgBox("ファイル出力処理に失敗しました" & vbCrLf & _
            ex.Message & vbCrLf & _
            ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            result = False
        Finally
            ' Runs on every exit, including the early returns of the path checks, releasing the
            ' dataset and writer and enabling the form again.
            OutDs = Nothing
            Out = Nothing
            Me.Enabled = True

            '' 待ちを閉じる
            Try
                If outXMLDir = False Then
                Else
                    If outNewXMLDir = False Then
                        System.IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If Not IsNothing(l_Wait) Then
                            l_Wait.DisplayEndProc()
                        End If
                        l_Wait = Nothing
                    End If

                End If
            Catch exin As Exception

            End Try

            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Creates an empty file at FilePath, overwriting any existing one, and closes it at once
    ''' through Using; OutPutProc deletes the file again when output ends. Any I/O error is ignored.
    ''' </summary>
    Private Sub createRunFile(ByVal FilePath As String)
        '' サブフォルダに一時ファイル生成
        Try
            Using fs As IO.FileStream = IO.File.Create(FilePath)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fetches rows for ordinary data IDs into a new OutDs. The engine name, SQL ID and table name
    ''' come from the extra values of the screen definition. The filter always holds the chain code,
    ''' adds the user code only when blnResultDisp is True, then the conditions from makeSQLWhere.
    ''' Declared without a return type and never assigned a result, it returns Nothing, so callers
    ''' read OutDs instead.
    ''' </summary>
    Public Overridable Function getOutData()
        Try

            OutDs = New DataSet
            ''sql命令とテーブル名を取得
            Dim EngineName As String = scr.getExtraValue("ENGINE_NAME")
            Dim SqlID As String = scr.getExtraValue("DATA_OUT_SQL_ID")
            Dim strTAble As String = scr.getExtraValue("DATA_OUT_TABLE")
            Dim eg As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(EngineName)
            ' The engine is started on demand when it is not already running.
            If eg.engineStatus = False Then
                eg.engineStart(True)
            End If

            ''取得結果をデータセットに設定
            Dim WHash As New WeldeVio.IT2EXHashTable
            Dim OHash As New WeldeVio.IT2EXHashTable
            scr.setDBWhereHashChainCode(strTAble, WHash)
            ' When blnResultDisp is False, the user-code condition is left out and only the chain
            ' code and the date condition restrict the rows.
            If blnResultDisp = True Then scr.setDBWhereHashUserCode(strTAble, WHash)
            makeSQLWhere(WHash)

            ''データを取得する
            eg.getDataDataSet(OutDs, SqlID, WHash, OHash)

        Catch ex As Exception
            MsgBox("aa" & ex.Message & vbCrLf & _
        ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Function

    ''' <summary>
    ''' Builds the screen from the definition file named by DISPLAY_ID and restores the saved
    ''' settings. The order matters: the controls are configured first, the From labels and combo
    ''' lists are then set from the visibility those calls leave, and only then are the saved type
    ''' and path loaded. Errors are reported in a message box and the rest of the steps are skipped.
    ''' </summary>
    Public Overridable Sub Display()
        Try
            '初期画面表示
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' The definition file is DISPLAY_ID plus ".xml" in the chain XML directory; with the
            ' default value it reads DISP_frmBaseList.xml.
            scr.initScreen(IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            ' When the OEM flag is 1, the toolbar switches to the OEM image list and its button
            ' uses the first image.
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            Me.Text = scr.getMyTitle()
            ''ラジオボタン名の設定
            scr.setSimpleObjectProperty(rdoCsv)
            scr.setSimpleObjectProperty(rdoFix)
            scr.setSimpleObjectProperty(rdoXml)
            ''ラベル名の設定
            scr.setSimpleObjectProperty(lblPath)
            ''GROUPBOXの設定
            scr.setSimpleObjectProperty(grp)
            scr.setSimpleObjectProperty(grpWhere)
            ''テキストボックス名の設定
            scr.setSimpleObjectProperty(txtWhere11)
            scr.setSimpleObjectProperty(txtWhere12)
            scr.setSimpleObjectProperty(txtWhere21)
            scr.setSimpleObjectProperty(txtWhere22)
            scr.setSimpleObjectProperty(txtWhere31)
            scr.setSimpleObjectProperty(txtWhere32)

            scr.setSimpleObjectProperty(txtWhere41)
            scr.setSimpleObjectProperty(txtWhere42)
            scr.setSimpleObjectProperty(txtWhere51)
            scr.setSimpleObjectProperty(txtWhere52)

            ''コンボボックス名の設定
            scr.setSimpleObjectProperty(cboWhere11)
            scr.setSimpleObjectProperty(cboWhere12)
            scr.setSimpleObjectProperty(cboWhere21)
            scr.setSimpleObjectProperty(cboWhere22)
            scr.setSimpleObjectProperty(cboWhere31)
            scr.setSimpleObjectProperty(cboWhere32)

            scr.setSimpleObjectProperty(cboWhere41)
            scr.setSimpleObjectProperty(cboWhere42)
            scr.setSimpleObjectProperty(cboWhere51)
            scr.setSimpleObjectProperty(cboWhere52)


            ''ラベル名の設定
            scr.setSimpleObjectProperty(lblWhere1)
            scr.setSimpleObjectProperty(lblWhere2)
            scr.setSimpleObjectProperty(lblWhere3)
            scr.setSimpleObjectProperty(lblWhere4)
            scr.setSimpleObjectProperty(lblWhere5)

            ' A row's From label is shown only when both ends of a range are visible. The text
            ' boxes take precedence: once the first text box is visible, combo visibility is not
            ' looked at, so a lone text box hides the label even when both combos are visible.
            If txtWhere11.Visible Then
                If txtWhere11.Visible And txtWhere12.Visible Then
                    lblFrom1.Visible = True
                Else
                    lblFrom1.Visible = False
                End If
            Else
                If cboWhere11.Visible And cboWhere12.Visible Then
                    lblFrom1.Visible = True
                Else
                    lblFrom1.Visible = False
                End If
            End If

            If txtWhere21.Visible Then
                If txtWhere21.Visible And txtWhere22.Visible Then
                    lblFrom2.Visible = True
                Else
                    lblFrom2.Visible = False
                End If
            Else
                If cboWhere21.Visible And cboWhere22.Visible Then
                    lblFrom2.Visible = True
                Else
                    lblFrom2.Visible = False
                End If
            End If

            If txtWhere31.Visible Then
                If txtWhere31.Visible And txtWhere32.Visible Then
                    lblFrom3.Visible = True
                Else
                    lblFrom3.Visible = False
                End If
            Else
                If cboWhere31.Visible And cboWhere32.Visible Then
                    lblFrom3.Visible = True
                Else
                    lblFrom3.Visible = False
                End If
            End If

            If txtWhere41.Visible Then
                If txtWhere41.Visible And txtWhere42.Visible Then
                    lblFrom4.Visible = True
                Else
                    lblFrom4.Visible = False
                End If
            Else
                If cboWhere41.Visible And cboWhere42.Visible Then
                    lblFrom4.Visible = True
                Else
                    lblFrom4.Visible = False
                End If
            End If

            If txtWhere51.Visible Then
                If txtWhere51.Visible And txtWhere52.Visible Then
                    lblFrom5.Visible = True
                Else
                    lblFrom5.Visible = False
                End If
            Else
                If cboWhere51.Visible And cboWhere52.Visible Then
                    lblFrom5.Visible = True
                Else
                    lblFrom5.Visible = False
                End If
            End If

            ''条件コンボボックスのデータを設定する
            setWhereComboBox()


            ' getSetFileInfo and setSetFileInfo both rely on this object; if it is never created
            ' they fail silently, because both swallow their exceptions.
            GnXml = New clsGeneralXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, GnSetFile))
            GnXml.initWriteXml()
            getSetFileInfo()        ''固定ファイルを読み込む


            '初期画面表示
            If Not rdoFix.Checked Then rdoCsv.Checked = True   ''チェックボックスの初期設定
            ' Logs the screen start; OnClosing logs the matching end.
            info.setProcHistory(Me.Text, Me.Text & "画面開始", 0)

        Catch ex As Exception
            MsgBox("画面作成処理に失敗しました" & vbCrLf & _
             ex.Message & vbCrLf & _
             ex.StackTrace, MsgBoxStyle.Critical, Me.Text)

        End Try
    End Sub

    ''' <summary>
    ''' Restores the saved type and path for this user and data ID. An empty or unknown type falls
    ''' back to CSV, and the comparison ignores case, so a stored "fix" selects fixed output. Any
    ''' error leaves the controls as they were.
    ''' </summary>
    Public Overridable Sub getSetFileInfo()
        Try
            Dim B_OutType As String = GnXml.getValue(info.USER_CODE, DataID, c_OUT_TYPE)
            If B_OutType = String.Empty Then
                rdoCsv.Checked = True
            ElseIf B_OutType.ToUpper = "CSV" Then
                rdoCsv.Checked = True
            ElseIf B_OutType.ToUpper = "FIX" Then
                rdoFix.Checked = True
            Else
                rdoCsv.Checked = True
            End If

            Dim B_OutPath As String = GnXml.getValue(info.USER_CODE, DataID, c_OUT_FILE)
            ' The path box is filled only when a type value was stored; with no stored type it is
            ' cleared, whatever path was saved.
            If B_OutType = String.Empty Then
                txtOutPath.Text = ""
            Else
                txtOutPath.Text = B_OutPath
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Stores the current type and path for this user and data ID in GnXml and then writes the file
    ''' with xmlFileMake; if a setEditValue call throws, nothing is written. Errors are ignored.
    ''' </summary>
    Public Overridable Sub setSetFileInfo()
        Try

            If rdoCsv.Checked Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "CSV")
            ElseIf rdoFix.Checked Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "FIX")
            Else
                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "CSV")
            End If

            GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_FILE, txtOutPath.Text)

            GnXml.xmlFileMake()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Refills the condition combos from the screen definition. The selection handlers are detached
    ''' for the duration, so clearing and filling cannot run the code that copies into the second
    ''' combo, and they are attached again at the end.
    ''' </summary>
    Public Overridable Sub setWhereComboBox()
        Try
            setcboWhereEvent(False)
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


            ' Only the first combo of each row is loaded from the definition; a visible second
            ' combo gets a copy of the same items, so both ends of a range choose from one list. A
            ' row whose first combo is hidden stays empty.
            If cboWhere11.Visible Then
                scr.setComboBoxItem(cboWhere11.Name, cboWhere11, Nothing)
                If cboWhere12.Visible Then
                    For I As Integer = 0 To cboWhere11.Items.Count - 1
                        cboWhere12.Items.Add(cboWhere11.Items(I))
                    Next
                End If
            End If


            If cboWhere21.Visible Then
                scr.setComboBoxItem(cboWhere21.Name, cboWhere21, Nothing)
                If cboWhere22.Visible Then
                    For I As Integer = 0 To cboWhere21.Items.Count - 1
                        cboWhere22.Items.Add(cboWhere21.Items(I))
                    Next
                End If
            End If


            If cboWhere31.Visible Then
                scr.setComboBoxItem(cboWhere31.Name, cboWhere31, Nothing)
                If cboWhere32.Visible Then
                    For I As Integer = 0 To cboWhere31.Items.Count - 1
                        cboWhere32.Items.Add(cboWhere31.Items(I))
                    Next
                End If
            End If


            If cboWhere41.Visible Then
                scr.setComboBoxItem(cboWhere41.Name, cboWhere41, Nothing)
                If cboWhere42.Visible Then
                    For I As Integer = 0 To cboWhere41.Items.Count - 1
                        cboWhere42.Items.Add(cboWhere41.Items(I))
                    Next
                End If
            End If

            If cboWhere51.Visible Then
                scr.setComboBoxItem(cboWhere51.Name, cboWhere51, Nothing)
                If cboWhere52.Visible Then
                    For I As Integer = 0 To cboWhere51.Items.Count - 1
                        cboWhere52.Items.Add(cboWhere51.Items(I))
                    Next
                End If
            End If
            setcboWhereEvent(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & _
                  ex.Message & vbCrLf & _
                  ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub

    ''' <summary>
    ''' Adds conditions to WHash on top of whatever the caller already put there. Returns True, or
    ''' False after showing an error; OutPutProc and both fetch methods ignore the result. On
    ''' screen, each of the five rows adds at most one condition, taking the first case that fits:
    ''' text box pair as a range, lone text box, combo pair as a range, lone combo. A row with no
    ''' visible control adds nothing.
    ''' </summary>
    Public Overridable Function makeSQLWhere(ByRef WHash As IT2EXHashTable) As Boolean
        Try
            ''Where文の構築
            If blnResultDisp Then
                If txtWhere11.Visible And txtWhere12.Visible Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere11, txtWhere11.Name, txtWhere12, txtWhere12.Name, WHash)
                ElseIf txtWhere11.Visible And Not txtWhere12.Visible Then
                    scr.setDBWhereHashWithTextBox(txtWhere11, txtWhere11.Name, WHash, "")
                ElseIf cboWhere11.Visible And cboWhere12.Visible Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere11, cboWhere11.Name, cboWhere12, cboWhere12.Name, WHash)
                ElseIf cboWhere11.Visible And Not cboWhere12.Visible Then
                    scr.setDBWhereHashWithComboBox(cboWhere11, cboWhere11.Name, WHash, "")
                End If

                If txtWhere21.Visible And txtWhere22.Visible Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere21, txtWhere21.Name, txtWhere22, txtWhere22.Name, WHash)
                ElseIf txtWhere21.Visible And Not txtWhere22.Visible Then
                    scr.setDBWhereHashWithTextBox(txtWhere21, txtWhere21.Name, WHash, "")
                ElseIf cboWhere21.Visible And cboWhere22.Visible Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere21, cboWhere21.Name, cboWhere22, cboWhere22.Name, WHash)
                ElseIf cboWhere21.Visible And Not cboWhere22.Visible Then
                    scr.setDBWhereHashWithComboBox(cboWhere21, cboWhere21.Name, WHash, "")
                End If

                If txtWhere31.Visible And txtWhere32.Visible Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere31, txtWhere31.Name, txtWhere32, txtWhere32.Name, WHash)
                ElseIf txtWhere31.Visible And Not txtWhere32.Visible Then
                    scr.setDBWhereHashWithTextBox(txtWhere31, txtWhere31.Name, WHash, "")
                ElseIf cboWhere31.Visible And cboWhere32.Visible Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere31, cboWhere31.Name, cboWhere32, cboWhere32.Name, WHash)
                ElseIf cboWhere31.Visible And Not cboWhere32.Visible Then
                    scr.setDBWhereHashWithComboBox(cboWhere31, cboWhere31.Name, WHash, "")
                End If


                If txtWhere41.Visible And txtWhere42.Visible Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere41, txtWhere41.Name, txtWhere42, txtWhere42.Name, WHash)
                ElseIf txtWhere41.Visible And Not txtWhere42.Visible Then
                    scr.setDBWhereHashWithTextBox(txtWhere41, txtWhere41.Name, WHash, "")
                ElseIf cboWhere41.Visible And cboWhere42.Visible Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere41, cboWhere41.Name, cboWhere42, cboWhere42.Name, WHash)
                ElseIf cboWhere41.Visible And Not cboWhere42.Visible Then
                    scr.setDBWhereHashWithComboBox(cboWhere41, cboWhere41.Name, WHash, "")
                End If

                If txtWhere51.Visible And txtWhere52.Visible Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere51, txtWhere51.Name, txtWhere52, txtWhere52.Name, WHash)
                ElseIf txtWhere51.Visible And Not txtWhere52.Visible Then
                    scr.setDBWhereHashWithTextBox(txtWhere51, txtWhere51.Name, WHash, "")
                ElseIf cboWhere51.Visible And cboWhere52.Visible Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere51, cboWhere51.Name, cboWhere52, cboWhere52.Name, WHash)
                ElseIf cboWhere51.Visible And Not cboWhere52.Visible Then
                    scr.setDBWhereHashWithComboBox(cboWhere51, cboWhere51.Name, WHash, "")
                End If
            Else
                ' With blnResultDisp False the controls are ignored and only the date condition on
                ' RecvColn against StartDate is added.
                scr.setDBWhereHash(RecvColn, 3, StartDate, WHash, ">=")
            End If

            Return True


        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbCrLf & _
          ex.Message & vbCrLf & _
          ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Any toolbar button closes the form; the handler does not check which one was pressed.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Me.Close()

    End Sub

    ''' <summary>
    ''' Opens the save dialog preset with the current path and copies its FileName back into the
    ''' path box when it is not empty. Errors are ignored.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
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


    ''' <summary>
    ''' Saves the settings only after an output was attempted, logs the screen end, then switches
    ''' off the leave event of every condition control. Any error silently ends these steps.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        Try
            If DataOutFlg = True Then
                setSetFileInfo() '固定ファイルの書き込み
            End If

            info.setProcHistory(Me.Text, Me.Text & "画面終了", 0)

            ''項目のイベント設定をオフ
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

    ''待ちを表示する
    Public Sub ShowWaitDisplay()
        Try

            ' Each call creates a new indicator and stores it in Wait; closeWaitDisplay closes
            ' only the one stored last.
            Wait = New clsThreadDisplay
            Wait.DisplayStartProc()
        Catch ex As Exception

        End Try

    End Sub

    ''待ちを閉じる
    Public Sub closeWaitDisplay()
        Try

            ' Without an earlier ShowWaitDisplay, Wait is Nothing and the resulting exception is
            ' swallowed, so a second call does no harm.
            Wait.DisplayEndProc()
            Wait = Nothing
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region " イベント "
    ''' <summary>
    ''' Attaches or detaches the selection handler of the first combo in each row. The same handlers
    ''' are also wired by Handles, so a call with False followed by one with True leaves exactly one
    ''' subscription; a call with True that does not follow one with False makes the handler run
    ''' twice for each change.
    ''' </summary>
    Public Overridable Sub setcboWhereEvent(ByVal EventFlg As Boolean)
        If EventFlg Then
            AddHandler cboWhere11.SelectedIndexChanged, AddressOf cboWhere11_SelectedIndexChanged
            AddHandler cboWhere21.SelectedIndexChanged, AddressOf cboWhere21_SelectedIndexChanged
            AddHandler cboWhere31.SelectedIndexChanged, AddressOf cboWhere31_SelectedIndexChanged
            AddHandler cboWhere41.SelectedIndexChanged, AddressOf cboWhere41_SelectedIndexChanged
            AddHandler cboWhere51.SelectedIndexChanged, AddressOf cboWhere51_SelectedIndexChanged
        Else
            RemoveHandler cboWhere11.SelectedIndexChanged, AddressOf cboWhere11_SelectedIndexChanged
            RemoveHandler cboWhere21.SelectedIndexChanged, AddressOf cboWhere21_SelectedIndexChanged
            RemoveHandler cboWhere31.SelectedIndexChanged, AddressOf cboWhere31_SelectedIndexChanged
            RemoveHandler cboWhere41.SelectedIndexChanged, AddressOf cboWhere41_SelectedIndexChanged
            RemoveHandler cboWhere51.SelectedIndexChanged, AddressOf cboWhere51_SelectedIndexChanged
        End If

    End Sub
    Private Sub cboWhere11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere11.SelectedIndexChanged
        cboWhere11select2cbowhere12()
    End Sub
    ''' <summary>
    ''' Copies the From text into the To combo only while To is empty, so the first choice pre-fills
    ''' the end of the range and later changes leave it alone: choosing 10 and then 20 in the From
    ''' combo leaves To at 10. The other four rows follow the same rule.
    ''' </summary>
    Public Overridable Sub cboWhere11select2cbowhere12()
        If cboWhere12.Text = "" Then cboWhere12.Text = cboWhere11.Text
    End Sub

    Private Sub cboWhere21_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere21.SelectedIndexChanged
        cboWhere21select2cbowhere22()
    End Sub

    Public Overridable Sub cboWhere21select2cbowhere22()
        If cboWhere22.Text = "" Then cboWhere22.Text = cboWhere21.Text
    End Sub


    Private Sub cboWhere31_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere31.SelectedIndexChanged
        cboWhere31select2cbowhere32()
    End Sub

    Public Overridable Sub cboWhere31select2cbowhere32()
        If cboWhere32.Text = "" Then cboWhere32.Text = cboWhere31.Text
    End Sub


    Private Sub cboWhere41_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere41.SelectedIndexChanged
        cboWhere41select2cbowhere42()
    End Sub

    Public Overridable Sub cboWhere41select2cbowhere42()
        If cboWhere42.Text = "" Then cboWhere42.Text = cboWhere41.Text
    End Sub


    Private Sub cboWhere51_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere51.SelectedIndexChanged
        cboWhere51select2cbowhere52()
    End Sub

    Public Overridable Sub cboWhere51select2cbowhere52()
        If cboWhere52.Text = "" Then cboWhere52.Text = cboWhere51.Text
    End Sub

    ''' <summary>
    ''' Prepares the form for a scheduled run: finds the row for the data ID in SCHEDULE_OUTPUT.xml
    ''' in the XML directory, takes its DISP value as the screen definition and its RECVDATE value
    ''' as the date column, builds the screen, then sets the output path and leaves the form in
    ''' scheduled mode. Returns False when the file, the SCHEDULE table or a matching row is
    ''' missing, or on any exception; only the first matching row is used.
    ''' </summary>
    Public Function SetScheduler(ByVal DataID As String, ByVal outPath As String, ByVal setStartDate As String) As Boolean
        Try
            ' The parameter has the same name as the field, hence Me; the field must be set before
            ' Display and the fetch methods read it.
            Me.DataID = DataID
            StartDate = setStartDate

            ''基本情報ファイル名
            Dim XmlFil As String = info.DIR_XML & c_SCHEDULE_OUTPUT
            If System.IO.File.Exists(XmlFil) = False Then
                Return False
            End If

            ''データセット生成
            Dim tmpDs As New DataSet
            tmpDs.ReadXml(XmlFil)
            If Not tmpDs.Tables.Contains("SCHEDULE") Then
                Return False
            End If
            ' The ID is placed in single quotes inside a DataTable filter; for example, PTB gives
            ' DATA_ID = 'PTB'.
            Dim RowFilter As String = "DATA_ID = '" & DataID & "'"
            Dim NDRows() As DataRow
            NDRows = tmpDs.Tables("SCHEDULE").Select(RowFilter)
            If IsNothing(NDRows) Then
                Return False
            End If
            If NDRows.Length = 0 Then
                Return False
            End If
            DISPLAY_ID = CStr(NDRows(0)("DISP"))
            RecvColn = CStr(NDRows(0)("RECVDATE"))

            ''画面コントロールの生成
            Display()
            txtOutPath.Text = outPath
            ' Set last; from this point OutPutProc runs in scheduled mode until the flag is set
            ' back to True.
            blnResultDisp = False

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
#Region " PriceTag&PP出力専用Method "

    ''' <summary>
    ''' Fetches price-tag or point records and flattens them: each base record in PRICETAG_BASIS is
    ''' joined to its loop rows in PRICETAG_LOOP, and all loop rows of one base record are folded
    ''' into a single output row with numbered barcode slots BNnn/BInn and print slots PNnn/PInn.
    ''' The number of slots comes from the LOOP_INFO table of the layout file. Returns False with no
    ''' table in OutDs when the layout file, LOOP_INFO or its first row is missing, and False with
    ''' an empty table when the query finds nothing; a normal end returns Nothing.
    ''' </summary>
    Public Overridable Function getOutDataPTG()
        Dim tmpDs As DataSet
        Dim NDRows() As DataRow
        Dim LoopRow As DataRow
        Dim I As Integer
        Dim mSQL As String

        Try
            ' Cleared on each fetch, so the warning covers only this run.
            OverLoopCnt = False
            OutDs = New DataSet
            ''sql命令とテーブル名を取得
            Dim EngineName As String = scr.getExtraValue("ENGINE_NAME")
            Dim strTAble As String = scr.getExtraValue("DATA_OUT_TABLE")
            Dim eg As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(EngineName)
            If eg.engineStatus = False Then
                eg.engineStart(True)
            End If

            ''取得結果をデータセットに設定
            Dim WHash As New WeldeVio.IT2EXHashTable
            Dim OHash As New WeldeVio.IT2EXHashTable
            scr.setDBWhereHashChainCode(strTAble, WHash)
            ' Unlike getOutData, this method adds the user-code condition in both modes.
            scr.setDBWhereHashUserCode(strTAble, WHash)
            makeSQLWhere(WHash)

            tmpDs = New DataSet
            Dim dataDs As New DataSet
            Dim DefFile As String
            Dim UsrFile As String
            ' For PTB, CSV tries OUT_PTB_USR.xml and fixed output tries OUT_PTB_USR_FIX.xml, and
            ' both fall back to OUT_PTB_DEF.xml; PTS follows the same pattern with its own files.
            Select Case InputType
                Case 1
                    Select Case DataID
                        Case c_DataID_PriceTag
                            UsrFile = c_OUT_PTB_USR
                            DefFile = c_OUT_PTB_DEF
                        Case c_DataID_PricePts
                            UsrFile = c_OUT_PTS_USR
                            DefFile = c_OUT_PTS_DEF
                    End Select

                Case 2
                    Select Case DataID
                        Case c_DataID_PriceTag
                            UsrFile = c_OUT_PTB_USR_FIX
                            DefFile = c_OUT_PTB_DEF
                        Case c_DataID_PricePts
                            UsrFile = c_OUT_PTS_USR_FIX
                            DefFile = c_OUT_PTS_DEF
                    End Select
            End Select
            Dim XmlFil As String = System.IO.Path.Combine(info.DIR_CHAIN_XML, UsrFile)
            If System.IO.File.Exists(XmlFil) = False Then
                XmlFil = System.IO.Path.Combine(info.DIR_CHAIN_XML, DefFile)
                If System.IO.File.Exists(XmlFil) = False Then
                    Return False
                End If
            End If
            tmpDs.ReadXml(XmlFil)
            If Not tmpDs.Tables.Contains("LOOP_INFO") Then
                Return False
            End If
            NDRows = tmpDs.Tables("LOOP_INFO").Select
            If IsNothing(NDRows) Then
                Return False
            End If
            If NDRows.Length = 0 Then
                Return False
            End If
            ' Only the first LOOP_INFO row is read; its two values set how many barcode and print
            ' slots every output row has.
            Dim BarcodeLOOPNum As Integer = CInt(NDRows(0)("BARCODE_LOOP"))
            Dim PrintLOOPNum As Integer = CInt(NDRows(0)("PRINT_LOOP"))

            Dim CalcSelection As String
            '' SELECT句作成
            For I = 1 To BarcodeLOOPNum                           ' 1 origin
                If I = 1 Then
                    CalcSelection = CalcSelection & "PTL_BARCODE_NO AS BN01,PTL_BARCODE_INFO AS BI01"
                Else
                    Select Case I
                        Case 1 To 9
                            CalcSelection = CalcSelection & ",PTL_BARCODE_NO AS BN" & "0" & I.ToString & "" _
                                                          & ",PTL_BARCODE_INFO AS BI" & "0" & I.ToString
                        Case Else
                            CalcSelection = CalcSelection & ",PTL_BARCODE_NO AS BN" & I.ToString & "" _
                                                          & ",PTL_BARCODE_INFO AS BI" & I.ToString
                    End Select
                End If
            Next
            For I = 1 To PrintLOOPNum
                ' The leading comma is left out only for the first item of the whole list, which
                ' is PN01 when there are no barcode slots.
                If BarcodeLOOPNum = 0 And I = 1 Then
                    CalcSelection = CalcSelection & "PTL_PRINT_NO AS PN01,PTL_PRINT_INFO AS PI01"
                Else
                    Select Case I
                        Case 1 To 9
                            CalcSelection = CalcSelection & ",PTL_PRINT_NO AS PN" & "0" & I.ToString & "" _
                                                          & ",PTL_PRINT_INFO AS PI" & "0" & I.ToString
                        Case Else
                            CalcSelection = CalcSelection & ",PTL_PRINT_NO AS PN" & I.ToString & "" _
                                                          & ",PTL_PRINT_INFO AS PI" & I.ToString
                    End Select
                End If
            Next
            ' CalcSelection starts as Nothing, and VB treats Nothing as equal to an empty string,
            ' so with both counts at zero the plain SELECT * is used; otherwise the slot aliases
            ' come before the full column list.
            If CalcSelection = String.Empty Then
                CalcSelection = "SELECT * FROM PRICETAG_BASIS LEFT JOIN PRICETAG_LOOP ON PRICETAG_BASIS.PTB_INDEX = PRICETAG_LOOP.PTL_INDEX "
            Else
                CalcSelection = "SELECT " & CalcSelection & ",* FROM PRICETAG_BASIS LEFT JOIN PRICETAG_LOOP ON PRICETAG_BASIS.PTB_INDEX = PRICETAG_LOOP.PTL_INDEX "
            End If

            Dim clssql As New ZenmeRa.clsSQLEdit
            ' clsSQLEdit turns the hash into the WHERE part appended after the join; mSQL is still
            ' Nothing when it is passed in.
            mSQL = clssql.makeSQLWhere(WHash, mSQL)
            ' The ordering keeps all loop rows of one PTB_INDEX together, which the folding loop
            ' below relies on: it closes a group as soon as the index changes.
            CalcSelection = CalcSelection & mSQL & " ORDER BY PTB_INDEX, PTL_LOOP_NO, PTL_LOOP_TYPE"
            eg.getDataDataSet(dataDs, strTAble, CalcSelection)

            Dim outDT As DataTable
            ' Clone copies only the columns, so outDT starts empty and receives one imported row
            ' per base record.
            outDT = dataDs.Tables(0).Clone
            OutDs.Tables.Add(outDT)

            Dim Kellton As String = String.Empty
            ' With no rows the empty table stays in OutDs, and OutPutProc reports that no data
            ' matched.
            If dataDs.Tables(0).Select.Length = 0 Then
                Return False
            End If
            ' The first row's own BN01 or PN01 counts as a filled slot. BCnt starts at 1 only when
            ' that row is a barcode row, and PCnt only when it is a print row (loop type "1").
            Dim BCnt As Integer = 1
            Dim PCnt As Integer = 0
            ' LoopRow is the first joined row of the current base record and is filled in place;
            ' its own aliased columns already hold its values in every slot.
            LoopRow = dataDs.Tables(0).Rows(0)
            Kellton = CType(dataDs.Tables(0).Rows(0)("PTB_INDEX"), String)
            ' A base record with no loop rows comes back from the LEFT JOIN with a null loop type.
            ' In that case all of its slots are left blank.
            If dataDs.Tables(0).Rows(0)("PTL_LOOP_TYPE") Is System.DBNull.Value Then
                BCnt = 0
            Else
                Dim LTYPE As String = CType(dataDs.Tables(0).Rows(0)("PTL_LOOP_TYPE"), String)
                If LTYPE = "1" Then
                    BCnt = 0
                    PCnt = 1
                End If
            End If
            '' 繰返し構成の設定
            For I = 1 To dataDs.Tables(0).Select.Length - 1
                If Kellton = dataDs.Tables(0).Rows(I)("PTB_INDEX") Then
                    If dataDs.Tables(0).Rows(I)("PTL_LOOP_TYPE") = "0" Then
                        ' With 2 barcode slots, the group's first barcode row counts as 1, a
                        ' second barcode row fills BN02, and a third sets OverLoopCnt and is
                        ' dropped.
                        If BCnt >= BarcodeLOOPNum Then
                            OverLoopCnt = True
                        Else
                            BCnt = BCnt + 1
                            Select Case BCnt
                                Case 1 To 9
                                    LoopRow("BN" & "0" & BCnt.ToString) = dataDs.Tables(0).Rows(I)("BN01")
                                    LoopRow("BI" & "0" & BCnt.ToString) = dataDs.Tables(0).Rows(I)("BI01")
                                Case Else
                                    LoopRow("BN" & BCnt.ToString) = dataDs.Tables(0).Rows(I)("BN01")
                                    LoopRow("BI" & BCnt.ToString) = dataDs.Tables(0).Rows(I)("BI01")
                            End Select
                        End If
                    End If
                    If dataDs.Tables(0).Rows(I)("PTL_LOOP_TYPE") = "1" Then
                        If PCnt >= PrintLOOPNum Then
                            OverLoopCnt = True
                        Else
                            PCnt = PCnt + 1
                            Select Case PCnt
                                Case 1 To 9
                                    LoopRow("PN" & "0" & PCnt.ToString) = dataDs.Tables(0).Rows(I)("PN01")
                                    LoopRow("PI" & "0" & PCnt.ToString) = dataDs.Tables(0).Rows(I)("PI01")
                                Case Else
                                    LoopRow("PN" & PCnt.ToString) = dataDs.Tables(0).Rows(I)("PN01")
                                    LoopRow("PI" & PCnt.ToString) = dataDs.Tables(0).Rows(I)("PI01")
                            End Select
                        End If
                    End If
                Else
                    ''今の行を確定
                    For addI As Integer = BCnt + 1 To BarcodeLOOPNum
                        Select Case addI
                            Case 1 To 9
                                LoopRow("BN" & "0" & addI.ToString) = String.Empty
                                LoopRow("BI" & "0" & addI.ToString) = String.Empty
                            Case Else
                                LoopRow("BN" & addI.ToString) = String.Empty
                                LoopRow("BI" & addI.ToString) = String.Empty
                        End Select
                    Next

                    For addI As Integer = PCnt + 1 To PrintLOOPNum
                        Select Case addI
                            Case 1 To 9
                                LoopRow("PN" & "0" & addI.ToString) = String.Empty
                                LoopRow("PI" & "0" & addI.ToString) = String.Empty
                            Case Else

                                LoopRow("PN" & addI.ToString) = String.Empty
                                LoopRow("PI" & addI.ToString) = String.Empty
                        End Select
                    Next
                    outDT.ImportRow(LoopRow)
                    ''次の行へ
                    LoopRow = dataDs.Tables(0).Rows(I)
                    Kellton = CType(dataDs.Tables(0).Rows(I)("PTB_INDEX"), String)
                    BCnt = 1
                    PCnt = 0
                    If dataDs.Tables(0).Rows(I)("PTL_LOOP_TYPE") Is System.DBNull.Value Then
                        BCnt = 0
                    Else
                        Dim LTYPE As String = CType(dataDs.Tables(0).Rows(I)("PTL_LOOP_TYPE"), String)
                        If LTYPE = "1" Then
                            BCnt = 0
                            PCnt = 1
                        End If
                    End If
                End If
            Next
            ''最後の行を確定
            For addI As Integer = BCnt + 1 To BarcodeLOOPNum
                Select Case addI
                    Case 1 To 9
                        LoopRow("BN" & "0" & addI.ToString) = String.Empty
                        LoopRow("BI" & "0" & addI.ToString) = String.Empty
                    Case Else
                        LoopRow("BN" & addI.ToString) = String.Empty
                        LoopRow("BI" & addI.ToString) = String.Empty
                End Select
            Next
            For addI As Integer = PCnt + 1 To PrintLOOPNum
                Select Case addI
                    Case 1 To 9
                        LoopRow("PN" & "0" & addI.ToString) = String.Empty
                        LoopRow("PI" & "0" & addI.ToString) = String.Empty
                    Case Else
                        LoopRow("PN" & addI.ToString) = String.Empty
                        LoopRow("PI" & addI.ToString) = String.Empty
                End Select
            Next
            outDT.ImportRow(LoopRow)

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' OutDs is left with no table, as in getOutData.
            OutDs = New DataSet
        End Try
    End Function
#End Region
End Class
