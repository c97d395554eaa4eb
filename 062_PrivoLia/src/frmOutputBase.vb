' Provides a base Windows Forms screen that exports database rows to a CSV or fixed-length file,
' either interactively or through an unattended scheduler entry. Display builds the screen through
' the clsScreenCtl held in scr from a per-screen XML definition, fills the paired where-condition
' combo boxes and restores the last output type and path. Display must run before OutPutProc,
' which relies on scr. OutPutProc validates the target path, shows a progress indicator, and loads
' rows into the shared OutDs through getOutData, or through getOutDataPTG for the two price-tag
' data IDs. It then hands those rows to clsOutputProc for writing. SetScheduler prepares the same
' form for unattended runs, and OnClosing saves the chosen type and path once an output has been
' attempted.
Option Strict Off
Option Explicit On 

Imports WeldeVio
Imports System.IO
Imports ZenmeRa
Imports IT2ShareInfo

Partial Public Class frmOutputBase

    ''' <summary>
    ''' Shared context passed to the second constructor; it supplies codes, directories, the
    ''' database engine controller and history logging, and every other method reads it.
    ''' </summary>
    Public info As clsShareInfo
    ''' <summary>
    ''' Layout and settings key: it selects the output layout and keys the saved settings, and the
    ''' values PTB and PTS route data loading to getOutDataPTG. SetScheduler overwrites it.
    ''' </summary>
    Public DataID As String = "ORD"
    ''' <summary>
    ''' Created fresh on each OutPutProc run and reset to Nothing in that method's Finally block, so
    ''' it holds a value only while an export is running.
    ''' </summary>
    Public Out As clsOutputProc
    ''' <summary>
    ''' Built by Display; getOutData, getOutDataPTG and makeSQLWhere all go through it, so they
    ''' cannot work until Display has run.
    ''' </summary>
    Public scr As GarleDex.clsScreenCtl
    ''' <summary>
    ''' Base name of the screen definition XML that Display loads from the chain XML directory;
    ''' SetScheduler replaces it from the schedule file before calling Display.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseList"
    Public DISPLAY_NAME As String = "frmBaseList"
    Public GnXml As clsGeneralXml
    ''' <summary>
    ''' Per-user settings file that remembers the output type and path for each DataID.
    ''' </summary>
    Public GnSetFile As String = "GN_DATA_OUTPUT_DISPSET.xml"
    ''' <summary>
    ''' 1 for CSV and 2 for fixed length, taken from the radio buttons at the start of each
    ''' OutPutProc run; getOutDataPTG also uses it to choose the loop definition file.
    ''' </summary>
    Public InputType As Integer

    ''' <summary>
    ''' Holds the rows to write. Tables(0) is what OutPutProc exports, and the whole set is released
    ''' in OutPutProc's Finally block.
    ''' </summary>
    Public OutDs As DataSet
    ''' <summary>
    ''' Item names under which the output type and path are stored in the settings file.
    ''' </summary>
    Public Const c_OUT_TYPE As String = "OUT_TYPE"
    Public Const c_OUT_FILE As String = "OUT_FILE"
    ''' <summary>
    ''' Schedule definition read from the XML directory by SetScheduler; its SCHEDULE table maps a
    ''' DATA_ID to a screen ID and a received-date column.
    ''' </summary>
    Public Const c_SCHEDULE_OUTPUT As String = "SCHEDULE_OUTPUT.xml"
    ''' <summary>
    ''' Set as soon as OutPutProc starts, even if validation then fails; OnClosing saves the
    ''' settings only when this is True.
    ''' </summary>
    Public DataOutFlg As Boolean = False
    ''' <summary>
    ''' True for interactive use. SetScheduler sets it False, which suppresses the completion
    ''' message, skips the user code filter in getOutData and switches makeSQLWhere to the date
    ''' condition.
    ''' </summary>
    Public blnResultDisp As Boolean = True

    ''' <summary>
    ''' StartDate and RecvColn are set only by SetScheduler; in scheduled mode makeSQLWhere uses
    ''' them as the lower bound and the column of a &gt;= condition.
    ''' </summary>
    Private StartDate As String
    Private RecvColn As String

    ''' <summary>
    ''' Data IDs that route loading to getOutDataPTG, which merges loop rows into one row per
    ''' header.
    ''' </summary>
    Public Const c_DataID_PriceTag As String = "PTB"
    Public Const c_DataID_PricePts As String = "PTS"
    ''' <summary>
    ''' Loop definition files for the two price-tag IDs. getOutDataPTG tries the user file for the
    ''' chosen output type first and falls back to the DEF file.
    ''' </summary>
    Public Const c_OUT_PTB_DEF As String = "OUT_PTB_DEF.xml"
    Public Const c_OUT_PTB_USR As String = "OUT_PTB_USR.xml"
    Public Const c_OUT_PTB_USR_FIX As String = "OUT_PTB_USR_FIX.xml"
    Public Const c_OUT_PTS_DEF As String = "OUT_PTS_DEF.xml"
    Public Const c_OUT_PTS_USR As String = "OUT_PTS_USR.xml"
    Public Const c_OUT_PTS_USR_FIX As String = "OUT_PTS_USR_FIX.xml"

    ''' <summary>
    ''' Raised by getOutDataPTG when a header has more loop rows than the configured slot count;
    ''' OutPutProc then shows a warning after writing.
    ''' </summary>
    Public OverLoopCnt As Boolean = False

    ''' <summary>
    ''' Marker files looked for in the XML directory. NonDisplay.xml turns the progress indicator
    ''' off, and NewDisplay.xml switches to the external display program, which is launched together
    ''' with the RunInOut marker file.
    ''' </summary>
    Private Const NonDisplayFile As String = "NonDisplay.xml"
    Private Const NewDisplayFile As String = "\NewDisplay.xml"
    Private Const RunInOut As String = "\RunInOut"
    Private Const NewDispExe As String = "\IT2newDisp.exe"

    ''' <summary>
    ''' Designer constructor. It leaves info as Nothing, so info must be assigned before Display or
    ''' OutPutProc is used.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Normal constructor; the shared context it receives is required by every later step.
    ''' </summary>
    Public Sub New(ByRef paraInfo As clsShareInfo)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = paraInfo
    End Sub

    '引数で返し対応動かさないでください。
    '引数で返しに対応
    Public Overridable Function OutPutProc(Optional ByRef result As Boolean = True) As Boolean

        ' In-process progress indicator, created only when neither marker file exists. Otherwise
        ' it stays Nothing, and each cleanup block checks for that.
        Dim mycls As clsThreadDisplay = Nothing

        ' These defaults mean an in-process indicator is shown. Every cleanup block below reads
        ' the two flags to undo whichever indicator was actually started.
        Dim blnTitleStatus As Boolean = True
        Dim blnDisplayFileStatus As Boolean = True

        Try
            ' Marks that an export was attempted, so OnClosing will save the type and path.
            DataOutFlg = True
            ' The return value and result can differ. A failed write returns True with result
            ' False, and a declined where prompt returns False with result True. An exception ends
            ' without a Return, so the function returns False with result False.
            result = True
            ' The radio choice decides the writer used later: CSV maps to 1 and fixed length to 2.
            ' XML stops here with a message and returns True.
            If rdoCsv.Checked Then
                InputType = 1
            ElseIf rdoFix.Checked Then       '固定長
                InputType = 2
            ElseIf rdoXml.Checked Then      'XML
                ' Returning here still passes through Finally, which re-enables the form and finds
                ' no indicator to close.
                MsgBox("ＸＭＬファイルは処理できません", MsgBoxStyle.Exclamation, Me.Text)
                Return True
            End If

            '出力メイクオブジェクト作成
            Out = New clsOutputProc(info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML, info.HISTORY_OBJECT)

            '出力レイアウト判定
            If Not Out.initOutputProc(Me.DataID, 1, InputType) Then

                'layout未設定
                MsgBox("出力レイアウトの設定が行われていません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False

            ElseIf txtOutPath.Text = String.Empty Then     '未入力

                MsgBox("出力ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False

            ElseIf File.Exists(txtOutPath.Text) AndAlso MsgBox("指定したファイルは既に存在します" + vbCrLf + "上書きしてもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then       '同名ファイルが存在

                ' Declining the overwrite prompt stops without a further message, because the
                ' prompt itself informed the user.
                result = False
                Return False

            ElseIf Directory.Exists(txtOutPath.Text) Then  '同名ディレクトリが存在

                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False

            ElseIf Not Directory.Exists(Path.GetDirectoryName(txtOutPath.Text)) Then 'パスが存在しない

                ' Path.GetDirectoryName on a bare file name gives an empty string, and
                ' Directory.Exists reports that as missing, so a path without a folder also stops
                ' here.
                MsgBox("指定したパスは存在しません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False

            End If

            'SQLWhere作成
            Dim WHash As New WeldeVio.IT2EXHashTable
            ' The where controls are read only when their group is visible; otherwise no prompt
            ' appears. This hash only decides whether to prompt, because getOutData and
            ' getOutDataPTG build their own.
            If grpWhere.Visible Then
                makeSQLWhere(WHash)

                ' When makeSQLWhere added no key, the whole target table would be exported, so the
                ' user must confirm.
                If WHash.Keys.Count = 0 Then
                    If MsgBox("出力条件が指定されていません。" & vbCrLf & "対象の全データが出力されますがよろしいですか？", _
                              MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "出力条件検査") = MsgBoxResult.No Then
                        ' Returns False while result stays True; the Finally block still runs.
                        Return False

                    End If
                End If
            End If

            ' Disables input during the load. The early returns above also pass through Finally,
            ' which re-enables the form.
            Me.Enabled = False
            '帳票か否か定義ファイルをチェックする
            If (System.IO.File.Exists(info.DIR_XML + NonDisplayFile)) Then
                ' If NonDisplay.xml is present, no indicator is shown at all and every cleanup
                ' block does nothing.
                blnTitleStatus = False
            End If
            If (System.IO.File.Exists(info.DIR_XML + NewDisplayFile)) Then
                blnDisplayFileStatus = False
            End If

            ' There are three indicator modes: none, the external program with its marker file, or
            ' an in-process clsThreadDisplay. Each cleanup block mirrors this same choice.
            If blnTitleStatus Then
                If Not blnDisplayFileStatus Then
                    Try
                        '起動処理
                        createRunFile(info.DIR_WK + RunInOut)
                        ' A failed launch is swallowed, so the export still runs without an
                        ' indicator. The marker file is deleted again on every exit path.
                        Process.Start(info.DIR_BIN_NEW + NewDispExe, "1")
                    Catch ex As Exception
                        '起動失敗
                    End Try
                Else
                    mycls = New clsThreadDisplay
                    ' Started before the data load so that it is visible during the query.
                    mycls.DisplayStartProc()
                End If
            End If

            '出力対象データ取得
            If DataID = c_DataID_PriceTag Or DataID = c_DataID_PricePts Then
                ' PTB and PTS need their loop rows merged into one row per header, which
                ' getOutDataPTG does; every other DataID uses the generic SQL-ID query.
                getOutDataPTG()
            Else
                getOutData()
            End If

            ' Tables(0) must exist here. getOutDataPTG adds an empty clone before returning False
            ' for no rows, so that case reaches the no-data message.
            If OutDs.Tables(0).Rows.Count = 0 Then

                ' The indicator is closed before the message box so that it does not cover the
                ' box. Setting mycls to Nothing keeps Finally from ending it twice, and
                ' File.Delete on a file that is already gone does nothing.
                Try

                    If blnTitleStatus Then
                        If Not blnDisplayFileStatus Then
                            System.IO.File.Delete(info.DIR_WK + RunInOut)
                        Else
                            If Not (IsNothing(mycls)) Then
                                mycls.DisplayEndProc()
                            End If
                            mycls = Nothing
                        End If
                    End If

                Catch ex As Exception

                End Try

                'データ無し
                Me.Activate()
                ' The form is activated first so the message appears over it rather than behind
                ' the closed indicator.
                MsgBox("該当データはありません", MsgBoxStyle.Exclamation, Me.Text)

                ' No data is not treated as an error: the method returns True and result stays
                ' True.
                Return True

            Else

                'データファイル出力
                Select Case InputType
                    Case 1  'CSV

                        ' A False from the writer sets result False and then falls through to the
                        ' common cleanup, so the method still returns True.
                        If Not Out.OutputDS2CSV(OutDs, txtOutPath.Text, False) Then

                            Try

                                If blnTitleStatus Then
                                    If Not blnDisplayFileStatus Then
                                        System.IO.File.Delete(info.DIR_WK + RunInOut)
                                    Else
                                        If Not (IsNothing(mycls)) Then
                                            mycls.DisplayEndProc()
                                        End If
                                        mycls = Nothing
                                    End If
                                End If

                            Catch ex As Exception

                            End Try

                            ' Cleanup runs again after this block, which is harmless because mycls
                            ' is already Nothing and the marker file is already gone.
                            Me.Activate()
                            MsgBox("ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Critical, Me.Text)
                            result = False

                        End If

                    Case 2  '固定長

                        If Not Out.OutputDS2FIX(OutDs, txtOutPath.Text, False) Then

                            Try

                                If blnTitleStatus Then
                                    If Not blnDisplayFileStatus Then
                                        System.IO.File.Delete(info.DIR_WK + RunInOut)
                                    Else
                                        If Not (IsNothing(mycls)) Then
                                            mycls.DisplayEndProc()
                                        End If
                                        mycls = Nothing
                                    End If
                                End If

                            Catch ex As Exception

                            End Try

                            Me.Activate()
                            MsgBox("ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Critical, Me.Text)
                            result = False

                        End If

                End Select

                ' Common cleanup for both successful and failed writes, done before any completion
                ' message is shown.
                Try

                    If blnTitleStatus Then
                        If Not blnDisplayFileStatus Then
                            System.IO.File.Delete(info.DIR_WK + RunInOut)
                        Else
                            If Not (IsNothing(mycls)) Then
                                mycls.DisplayEndProc()
                            End If
                            mycls = Nothing
                        End If
                    End If

                Catch ex As Exception

                End Try

                Me.Activate()
                ' Lets pending window messages run after the indicator closes and before any
                ' message box opens.
                Application.DoEvents()

                ' Scheduled runs (blnResultDisp False) and failed writes skip the completion
                ' message, but the loop overflow warning is still shown.
                If blnResultDisp And result Then
                    MsgBox("ファイル出力が完了しました", MsgBoxStyle.Information, Me.Text)
                End If
                ' Only getOutDataPTG resets and sets this flag, so for other DataIDs it keeps
                ' whatever value it already had.
                If OverLoopCnt Then
                    MsgBox("繰返し回数を超えるデータが存在しました", MsgBoxStyle.Exclamation, Me.Text)
                End If

                Return True

            End If

        Catch eI As IT2InOutException

            Try

                If blnTitleStatus Then
                    If Not blnDisplayFileStatus Then
                        System.IO.File.Delete(info.DIR_WK + RunInOut)
                    Else
                        If Not (IsNothing(mycls)) Then
                            mycls.DisplayEndProc()
                        End If
                        mycls = Nothing
                    End If
                End If

            Catch ex As Exception

            End Try

            ' Brings the form forward again so the error box does not open behind another window.
            Me.Activate()

            ' An IT2InOutException shows only its message, while any other exception below also
            ' shows the stack trace.
            MsgBox("ファイル出力処理に失敗しました" & vbCrLf & eI.Message, MsgBoxStyle.Exclamation, Me.Text)
            result = False

        Catch eE As Exception

            Try

                If blnTitleStatus Then
                    If Not blnDisplayFileStatus Then
                        System.IO.File.Delete(info.DIR_WK + RunInOut)
                    Else
                        If Not (IsNothing(mycls)) Then
                            mycls.DisplayEndProc()
                        End If
                        mycls = Nothing
                    End If
                End If

            Catch ex As Exception

            End Try

            Me.Activate()
            MsgBox("ファイル出力処理に失敗しました" & vbCrLf & eE.Message & vbCrLf & eE.StackTrace, MsgBoxStyle.Critical, Me.Text)
            result = False

        Finally

            ' Releases the dataset and the writer after every run, successful or not, so the next
            ' run loads them again.
            OutDs = Nothing

            Out = Nothing

            ' Re-enables the form even after the early validation returns, which happen before the
            ' form was disabled.
            Me.Enabled = True

            ' Last cleanup pass for the indicator; on paths that have already cleaned up, it has
            ' nothing left to do.
            Try

                If blnTitleStatus Then
                    If Not blnDisplayFileStatus Then
                        System.IO.File.Delete(info.DIR_WK + RunInOut)
                    Else
                        If Not (IsNothing(mycls)) Then
                            mycls.DisplayEndProc()
                        End If
                        mycls = Nothing
                    End If
                End If

            Catch ex As Exception

            End Try

            ' Forces a collection after the possibly large dataset has been released.
            GC.Collect()

        End Try

    End Function

    ''' <summary>
    ''' Creates an empty marker file and closes it at once through Using; any failure, such as a
    ''' missing work directory, is ignored.
    ''' </summary>
    Private Sub createRunFile(ByVal FilePath As String)
        Try
            Using fs As FileStream = System.IO.File.Create(FilePath)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the generic export rows. ENGINE_NAME, DATA_OUT_SQL_ID and DATA_OUT_TABLE are read from
    ''' the screen definition's extra values, so a screen works only if it defines them. The chain
    ''' code, the user code (interactive runs only) and the on-screen conditions are gathered into
    ''' one hash, which is passed to the engine along with the SQL ID.
    ''' </summary>
    Public Overridable Function getOutData()


        Try

            '対象データ取得
            OutDs = New DataSet

            ' These extra values come from the definition that Display loaded, so they follow
            ' DISPLAY_ID.
            Dim EngineName As String = scr.getExtraValue("ENGINE_NAME")
            Dim SqlID As String = scr.getExtraValue("DATA_OUT_SQL_ID")
            Dim XmlFileName As String = scr.getExtraValue("DATA_OUT_TABLE")


            '該当エンジン取得
            Dim Engine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(EngineName)

            ' Starts the engine on demand if it is not yet running.
            If Not Engine.engineStatus Then

                Engine.engineStart(True)

            End If

            Dim CodeWh As New WeldeVio.IT2EXHashTable
            ' KeyWH is passed to the engine empty.
            Dim KeyWH As New WeldeVio.IT2EXHashTable

            '会社コード検索
            scr.setDBWhereHashChainCode(XmlFileName, CodeWh)

            '営業所コードの取得
            If blnResultDisp Then
                ' Scheduled runs (blnResultDisp False) skip this filter, so they export for every
                ' user code under the chain code.
                scr.setDBWhereHashUserCode(XmlFileName, CodeWh)

            End If
            '抽出条件の検索
            makeSQLWhere(CodeWh)

            'エンジンよりデータセット取得
            Engine.getDataDataSet(OutDs, SqlID, CodeWh, KeyWH)


        Catch eE As Exception

            ' Errors are shown here and not rethrown, so OutPutProc continues with whatever OutDs
            ' holds at that point.
            MsgBox("aa" + eE.Message + vbCrLf + eE.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try
    End Function

    ''' <summary>
    ''' Builds the screen in order: the definition, optional OEM styling, control properties, the
    ''' From labels, the combo contents and then the saved settings. It is called by the owner or by
    ''' SetScheduler, and the export methods depend on the scr it creates.
    ''' </summary>
    Public Overridable Sub Display()

        Try

            '画面にセット
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            ' The definition file name is DISPLAY_ID plus .xml in the chain XML directory, for
            ' example DISP_frmBaseList.xml for the default value.
            scr.initScreen(Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID + ".xml"))

            ' OEM flag 1 swaps the icon, the background image and the toolbar image list.
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            ' The window title comes from the definition and is also used as the history label and
            ' the message box title.
            Me.Text = scr.getMyTitle

            scr.setSimpleObjectProperty(rdoCsv)  'サイズ、位置の向き
            scr.setSimpleObjectProperty(rdoFix)  'サイズ、位置の向き
            scr.setSimpleObjectProperty(rdoXml)  'サイズ、位置の向き

            scr.setSimpleObjectProperty(lblPath)  'サイズ、位置の向き
            scr.setSimpleObjectProperty(grp)  'サイズ、位置の向き
            scr.setSimpleObjectProperty(grpWhere)  'サイズ、位置の向き

            'Where条件のオブジェクトのPropery設定

            scr.setSimpleObjectProperty(txtWhere11)
            ' The visibility the condition controls have after this point decides which kind of
            ' condition makeSQLWhere and setWhereComboBox use for each of the five rows.
            scr.setSimpleObjectProperty(txtWhere12)
            scr.setSimpleObjectProperty(txtWhere21)
            scr.setSimpleObjectProperty(txtWhere22)
            scr.setSimpleObjectProperty(txtWhere31)
            scr.setSimpleObjectProperty(txtWhere32)
            scr.setSimpleObjectProperty(txtWhere41)
            scr.setSimpleObjectProperty(txtWhere42)
            scr.setSimpleObjectProperty(txtWhere51)
            scr.setSimpleObjectProperty(txtWhere52)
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

            scr.setSimpleObjectProperty(lblWhere1)
            scr.setSimpleObjectProperty(lblWhere2)
            scr.setSimpleObjectProperty(lblWhere3)
            scr.setSimpleObjectProperty(lblWhere4)
            scr.setSimpleObjectProperty(lblWhere5)

            'Where条件の～
            If txtWhere11.Visible Then
                ' The From label shows only when both ends of a row are visible. The text box pair
                ' takes precedence, and the combo pair is checked only when the first text box is
                ' hidden. Rows 2 to 5 repeat this rule.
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

            ' The combos are filled only after visibility is settled, because setWhereComboBox
            ' loads only visible ones.
            setWhereComboBox()

            '--------------個別設定ファイル読込---------------
            GnXml = New clsGeneralXml(Path.Combine(info.DIR_CHAIN_XML, GnSetFile))
            ' initWriteXml is called before any settings are read or written through GnXml.
            GnXml.initWriteXml()

            'デフォルトはCSV
            rdoCsv.Checked = True
            ' Runs after the CSV default so that a saved FIX type can override it.
            getSetFileInfo()

            '履歴
            info.setProcHistory(Me.Text, Me.Text + "画面開始", 0)

        Catch eE As Exception

            ' Display reports errors itself and does not rethrow, so the caller cannot tell
            ' whether the screen was built.
            MsgBox("画面作成処理に失敗しました" & vbCrLf & eE.Message + vbCrLf & eE.StackTrace, MsgBoxStyle.Critical, Me.Text)

        End Try

    End Sub

    '個別設定ファイルからの設定値取得
    Public Overridable Sub getSetFileInfo()

        ' Restores the output type and path for this user and DataID. Any stored type other than
        ' FIX, including empty or unknown text, falls back to CSV. Read errors are ignored and
        ' leave the defaults in place.
        Dim wk1 As String
        Dim wk2 As String
        Try
            wk1 = GnXml.getValue(info.USER_CODE, DataID, c_OUT_TYPE)
            If wk1 = String.Empty Then

                rdoCsv.Checked = True

            ElseIf wk1.ToUpper = "CSV" Then

                rdoCsv.Checked = True

            ElseIf wk1.ToUpper = "FIX" Then

                rdoFix.Checked = True

            Else
                rdoCsv.Checked = True

            End If

            '組織で出力ファイル名を引き継がないようするためにIF文追加
            wk2 = GnXml.getValue(info.USER_CODE, DataID, c_OUT_FILE)
            If wk1 = String.Empty Then

                txtOutPath.Text = ""

            Else
                txtOutPath.Text = wk2
            End If

        Catch eE As Exception

        End Try

    End Sub

    '個別設定ファイルへ設定値設定
    Public Overridable Sub setSetFileInfo()

        ' Saves the current radio choice and path for this user and DataID. An XML selection is
        ' stored as CSV, since only CSV and FIX are saved. Errors are ignored, so a failed save
        ' does not block closing.
        Try

            If rdoCsv.Checked Then

                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "CSV")

            ElseIf rdoFix.Checked Then

                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "FIX")

            Else

                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "CSV")

            End If

            ' The path is stored as it is, even when empty.
            GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_FILE, txtOutPath.Text)

            '個別設定ファイル作成
            GnXml.xmlFileMake()

        Catch eE As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Refills the five condition combo pairs from the screen definition. Only the first combo of a
    ''' visible row is loaded by scr, and the second copies its items, so both ends of a range offer
    ''' the same choices.
    ''' </summary>
    Public Overridable Sub setWhereComboBox()

        Try

            'イベントを消す
            setcboWhereEvent(False)

            '条件１
            cboWhere11.Items.Clear()
            cboWhere12.Items.Clear()

            '条件２
            cboWhere21.Items.Clear()
            cboWhere22.Items.Clear()

            '条件３
            cboWhere31.Items.Clear()
            cboWhere32.Items.Clear()

            '条件４
            cboWhere41.Items.Clear()
            cboWhere42.Items.Clear()

            '条件５
            cboWhere51.Items.Clear()
            cboWhere52.Items.Clear()

            ' A hidden first combo leaves both combos of that row empty, even if the second one is
            ' visible.
            If cboWhere11.Visible Then

                scr.setComboBoxItem(cboWhere11.Name, cboWhere11, Nothing)
                If cboWhere12.Visible Then
                    ' Copies item by item; with zero items the loop body does not run.
                    For cnt As Integer = 0 To (cboWhere11.Items.Count - 1)
                        cboWhere12.Items.Add(cboWhere11.Items.Item(cnt))

                    Next

                End If

            End If

            If cboWhere21.Visible Then
                scr.setComboBoxItem(cboWhere21.Name, cboWhere21, Nothing)
                If cboWhere22.Visible Then
                    For cnt As Integer = 0 To (cboWhere21.Items.Count - 1)
                        cboWhere22.Items.Add(cboWhere21.Items.Item(cnt))

                    Next
                End If

            End If

            If cboWhere31.Visible Then

                scr.setComboBoxItem(cboWhere31.Name, cboWhere31, Nothing)
                If cboWhere32.Visible Then
                    For cnt As Integer = 0 To (cboWhere31.Items.Count - 1)
                        cboWhere32.Items.Add(cboWhere31.Items.Item(cnt))

                    Next
                End If

            End If

            If cboWhere41.Visible Then
                scr.setComboBoxItem(cboWhere41.Name, cboWhere41, Nothing)
                If cboWhere42.Visible Then
                    For cnt As Integer = 0 To (cboWhere41.Items.Count - 1)
                        cboWhere42.Items.Add(cboWhere41.Items.Item(cnt))

                    Next
                End If

            End If

            If cboWhere51.Visible Then

                scr.setComboBoxItem(cboWhere51.Name, cboWhere51, Nothing)
                If cboWhere52.Visible Then
                    For cnt As Integer = 0 To (cboWhere51.Items.Count - 1)
                        cboWhere52.Items.Add(cboWhere51.Items.Item(cnt))

                    Next
                End If

            End If

            'イベントを付ける
            setcboWhereEvent(True)

        Catch eE As Exception

            ' Uses DISPLAY_NAME as the title because the window title may not be set yet when this
            ' runs.
            MsgBox("画面の作成に失敗しました" + vbCrLf + eE.Message + vbCrLf + eE.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)

        End Try

    End Sub

    'SQL-Where設定
    Public Overridable Function makeSQLWhere(ByRef WHash As WeldeVio.IT2EXHashTable) As Boolean

        ' Adds the visible conditions to WHash, which the caller owns and may already hold chain
        ' and user codes. For each row, at most one branch applies, in this order: text range,
        ' single text, combo range, single combo. A row with nothing visible adds nothing.
        ' Scheduled mode ignores the screen and adds a single >= condition on RecvColn starting
        ' from StartDate.
        Try

            If blnResultDisp Then

                '条件１
                If txtWhere11.Visible And txtWhere12.Visible Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere11, txtWhere11.Name, txtWhere12, txtWhere12.Name, WHash)

                ElseIf txtWhere11.Visible And Not txtWhere12.Visible Then
                    ' Single-value variants get an empty final argument, while range variants take
                    ' both controls.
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
                ' Reached only after SetScheduler has set RecvColn and StartDate.
                scr.setDBWhereHash(RecvColn, 3, StartDate, WHash, ">=")

            End If

            ' Returns False after showing a message on failure; OutPutProc and the loaders ignore
            ' the return value.
            Return True

        Catch eE As Exception

            MsgBox("印刷処理に失敗しました" + vbCrLf + eE.Message + vbCrLf + eE.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False

        End Try

    End Function

    '閉じるボタンクリックイベント
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        ' Closing triggers OnClosing, which saves the settings.
        Me.Close()

    End Sub

    'ファイル出力先の選択
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try

            If Not txtOutPath.Text = String.Empty Then
                ' Pre-fills the dialog with the current path so the user starts from it.
                SaveFileDialog1.FileName = txtOutPath.Text
            End If
            SaveFileDialog1.ShowDialog()

            ' A cancelled dialog keeps the FileName it was given, so cancelling leaves the path
            ' unchanged or puts back the last chosen file.
            If Not SaveFileDialog1.FileName = String.Empty Then
                txtOutPath.Text = SaveFileDialog1.FileName
            End If

        Catch eE As Exception

        End Try

    End Sub

    '処理終了時に設定されている値を保存
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' Saves the settings only after an export was attempted, logs the close, then calls
        ' setLeaveEvent(False) on all twenty condition controls. Any error is ignored so the form
        ' still closes.
        Try

            '出力設定を行っていない場合には保存処理は行わない
            If DataOutFlg = True Then
                setSetFileInfo()
            End If

            info.setProcHistory(Text, Text + "画面終了", 0)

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

        Catch eE As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A separate indicator for callers and derived screens; OutPutProc uses its own local one
    ''' instead.
    ''' </summary>
    Public Wait As clsThreadDisplay

    Public Sub ShowWaitDisplay()

        Try

            Wait = New clsThreadDisplay
            Wait.DisplayStartProc()

        Catch eE As Exception

        End Try

    End Sub

    Public Sub closeWaitDisplay()

        Try

            ' Without an earlier ShowWaitDisplay, Wait is Nothing and the resulting exception is
            ' absorbed by the Catch.
            Wait.DisplayEndProc()
            Wait = Nothing

        Catch eE As Exception

        End Try

    End Sub

    ''' <summary>
    ''' True attaches and False detaches the SelectedIndexChanged handlers on the first combo of
    ''' each row; setWhereComboBox calls this with False before its refill and with True after it.
    ''' </summary>
    Public Overridable Sub setcboWhereEvent(ByVal EventFlg As Boolean)
        If EventFlg = True Then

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
    ''' Copies the From choice into an empty To box, so picking only a start yields a single-value
    ''' range; a To that is already filled is kept. It is Overridable so a derived screen can change
    ''' the pairing. Rows 2 to 5 follow the same rule.
    ''' </summary>
    Public Overridable Sub cboWhere11select2cbowhere12()
        If cboWhere12.Text = "" Then
            cboWhere12.Text = cboWhere11.Text
        End If
    End Sub

    Private Sub cboWhere21_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere21.SelectedIndexChanged
        cboWhere21select2cbowhere22()
    End Sub

    Public Overridable Sub cboWhere21select2cbowhere22()
        If cboWhere22.Text = "" Then
            cboWhere22.Text = cboWhere21.Text
        End If
    End Sub

    Private Sub cboWhere31_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere31.SelectedIndexChanged
        cboWhere31select2cbowhere32()
    End Sub

    Public Overridable Sub cboWhere31select2cbowhere32()
        If cboWhere32.Text = "" Then
            cboWhere32.Text = cboWhere31.Text
        End If
    End Sub

    Private Sub cboWhere41_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere41.SelectedIndexChanged
        cboWhere41select2cbowhere42()
    End Sub

    Public Overridable Sub cboWhere41select2cbowhere42()
        If cboWhere42.Text = "" Then
            cboWhere42.Text = cboWhere41.Text
        End If
    End Sub

    Private Sub cboWhere51_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere51.SelectedIndexChanged
        cboWhere51select2cbowhere52()
    End Sub

    'Where５のコンボボックスイベント
    Public Overridable Sub cboWhere51select2cbowhere52()
        If cboWhere52.Text = "" Then
            cboWhere52.Text = cboWhere51.Text
        End If
    End Sub

    ''' <summary>
    ''' スケジューラー用呼び出し口
    ''' </summary>
    ''' <param name="DataID">レイアウトID</param>
    ''' <param name="outPath">出力パス</param>
    Public Function SetScheduler(ByVal DataID As String, ByVal outPath As String, _
                                 ByVal setStartDate As String) As Boolean

        ' Prepares the form for an unattended export. It finds the schedule row for DataID, takes
        ' its screen ID and date column, builds the screen, sets the output path and switches to
        ' scheduled mode. Returns False when the file, the table or a matching row is missing, or
        ' on any exception.
        Dim _fName As String
        Dim _ds As DataSet
        Dim _rows() As DataRow
        Dim _where As String

        Try
            ' DataID is set first because getSetFileInfo, called from Display, and the later
            ' loading step both read it.
            Me.DataID = DataID

            ' Kept for makeSQLWhere, which compares RecvColn against it with >=.
            StartDate = setStartDate

            _fName = info.DIR_XML + c_SCHEDULE_OUTPUT
            If Not (System.IO.File.Exists(_fName)) Then
                Return False
            End If

            _ds = New DataSet
            ' ReadXml infers the table layout from the file, so columns such as DATA_ID, DISP and
            ' RECVDATE exist only if the file contains them.
            _ds.ReadXml(_fName)

            If Not _ds.Tables.Contains("SCHEDULE") Then
                Return False
            End If

            ' For example, DataID PTB gives the filter DATA_ID = 'PTB'; only the first matching
            ' row is used.
            _where = "DATA_ID = '" + DataID + "'"

            _rows = _ds.Tables("SCHEDULE").Select(_where)

            If IsNothing(_rows) Then
                Return False
            End If

            If _rows.Length = 0 Then
                Return False
            End If

            ' DISP must be assigned before Display, which loads the definition named by
            ' DISPLAY_ID.
            DISPLAY_ID = _rows(0)("DISP")

            RecvColn = _rows(0)("RECVDATE")

            Display()

            ' Set after Display so that the path restored from the settings is replaced by the
            ' scheduled one.
            txtOutPath.Text = outPath

            ' Set last. Display still ran in interactive mode, and from here on makeSQLWhere uses
            ' the date condition and no completion message is shown.
            blnResultDisp = False

            Return True

        Catch ex As Exception
            Return False
        End Try


    End Function


    ''' <summary>
    ''' 価格表ＰＴＧ用対象データ取得
    ''' </summary>
    Public Overridable Function getOutDataPTG()

        ' Loads price-tag headers joined to their loop rows and folds each header's loop rows into
        ' one output row with numbered barcode slots (BN/BI) and print slots (PN/PI). The slot
        ' counts come from the LOOP_INFO table of the user file for the output type, or the DEF
        ' fallback. Returns False when definitions or rows are missing; other errors are shown and
        ' rethrown to OutPutProc.
        Dim strSQL As String

        Try

            ' Cleared on each run so that an earlier overflow does not carry over.
            OverLoopCnt = False

            '対象データ取得
            OutDs = New DataSet

            Dim EngineName As String = scr.getExtraValue("ENGINE_NAME")
            Dim XmlFileName As String = scr.getExtraValue("DATA_OUT_TABLE")


            '該当エンジン取得
            Dim Engine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(EngineName)

            If Not Engine.engineStatus Then

                Engine.engineStart(True)

            End If

            Dim CodeWh As New WeldeVio.IT2EXHashTable
            Dim KeyWH As New WeldeVio.IT2EXHashTable

            '会社コード検索
            scr.setDBWhereHashChainCode(XmlFileName, CodeWh)

            '営業所コードの取得
            scr.setDBWhereHashUserCode(XmlFileName, CodeWh)


            ' Unlike getOutData, the user code above is added here in scheduled runs as well.
            makeSQLWhere(CodeWh)

            Dim LoopInfo As String
            Dim DefInfo As String
            Dim PtCommon As DataSet = New DataSet
            Dim Rows() As DataRow
            Dim BarcodeLoop, PrintLoop As Integer

            Dim PtDetail As DataSet = New DataSet
            Dim SQLwhere As New clsSQLEdit
            Dim WherePara As String
            Dim wkIdx As String = String.Empty
            Dim OrderBy As String
            Dim ptrRow As DataRow

            Dim DsWork As New DataTable

            Dim ptrCnt, ptrTerm As Integer
            Dim LoopType As String

            ' Fixed-length output has its own user loop file, while both output types share the
            ' same DEF fallback.
            Select Case InputType
                Case 1  'CSV
                    'CSV用固定項目
                    Select Case DataID
                        Case c_DataID_PriceTag
                            LoopInfo = c_OUT_PTB_USR
                            DefInfo = c_OUT_PTB_DEF

                        Case c_DataID_PricePts
                            LoopInfo = c_OUT_PTS_USR
                            DefInfo = c_OUT_PTS_DEF

                    End Select

                Case 2  '固定長
                    '固定長用固定項目
                    Select Case DataID
                        Case c_DataID_PriceTag
                            LoopInfo = c_OUT_PTB_USR_FIX
                            DefInfo = c_OUT_PTB_DEF

                        Case c_DataID_PricePts
                            LoopInfo = c_OUT_PTS_USR_FIX
                            DefInfo = c_OUT_PTS_DEF

                    End Select
            End Select

            'ループ定義追加
            LoopInfo = Path.Combine(info.DIR_CHAIN_XML, LoopInfo)
            ' Tries the user file first and then DEF. With neither, the method returns False
            ' before any table is added to OutDs.
            If Not File.Exists(LoopInfo) Then
                LoopInfo = Path.Combine(info.DIR_CHAIN_XML, DefInfo)
                If Not File.Exists(LoopInfo) Then
                    Return False
                End If
            End If

            PtCommon = New DataSet
            PtCommon.ReadXml(LoopInfo)

            ' Without a LOOP_INFO table or row, the slot counts are unknown and nothing is loaded.
            If Not PtCommon.Tables.Contains("LOOP_INFO") Then
                Return False
            End If

            ' Only the first LOOP_INFO row is used; its BARCODE_LOOP and PRINT_LOOP set the slot
            ' counts.
            Rows = PtCommon.Tables("LOOP_INFO").Select
            If IsNothing(Rows) Then
                Return False
            End If

            If Rows.Length = 0 Then
                Return False
            End If

            'バーコードループ数を格納
            BarcodeLoop = CInt(Rows(0)("BARCODE_LOOP"))

            '印刷ループ数を格納
            PrintLoop = CInt(Rows(0)("PRINT_LOOP"))

            'SQL作成
            'バーコードループ取得
            For ptrCnt = 1 To BarcodeLoop
                ' Builds aliased select columns. For example, with BarcodeLoop 2 and PrintLoop 1
                ' this gives PTL_BARCODE_NO AS BN01,PTL_BARCODE_INFO AS BI01,PTL_BARCODE_NO AS
                ' BN02,PTL_BARCODE_INFO AS BI02,PTL_PRINT_NO AS PN01,PTL_PRINT_INFO AS PI01. Each
                ' joined row carries the same loop values in all of its aliases, and the merge
                ' below overwrites slots 2 and up.
                If ptrCnt = 1 Then
                    wkIdx += "PTL_BARCODE_NO AS BN01,PTL_BARCODE_INFO AS BI01"
                Else
                    Select Case ptrCnt
                        ' Numbers 1 to 9 get a leading zero, so slot 3 is BN03 and slot 10 is
                        ' BN10.
                        Case 1 To 9
                            wkIdx += ",PTL_BARCODE_NO AS BN0" + ptrCnt.ToString + ",PTL_BARCODE_INFO AS BI0" + ptrCnt.ToString
                        Case Else
                            wkIdx += ",PTL_BARCODE_NO AS BN" + ptrCnt.ToString + ",PTL_BARCODE_INFO AS BI" + ptrCnt.ToString
                    End Select
                End If
            Next ptrCnt

            '印刷ループ取得
            For ptrCnt = 1 To PrintLoop
                ' The leading comma is left out only when no barcode column came before.
                If BarcodeLoop = 0 And ptrCnt = 1 Then
                    wkIdx += "PTL_PRINT_NO AS PN01,PTL_PRINT_INFO AS PI01"
                Else
                    Select Case ptrCnt
                        Case 1 To 9
                            wkIdx += ",PTL_PRINT_NO AS PN0" + ptrCnt.ToString + ",PTL_PRINT_INFO AS PI0" + ptrCnt.ToString
                        Case Else
                            wkIdx += ",PTL_PRINT_NO AS PN" + ptrCnt.ToString + ",PTL_PRINT_INFO AS PI" + ptrCnt.ToString
                    End Select

                End If
            Next ptrCnt


            ' With both counts 0 no alias columns exist, and the merge loops below have no slots
            ' to fill.
            If wkIdx = String.Empty Then

                strSQL = "SELECT * FROM PRICETAG_BASIS LEFT JOIN PRICETAG_LOOP " + _
                         "ON PRICETAG_BASIS.PTB_INDEX = PRICETAG_LOOP.PTL_INDEX "

            Else

                ' The aliases come before *, so the output table keeps them as extra columns
                ' alongside every joined column.
                strSQL = "SELECT " + wkIdx + ",* FROM PRICETAG_BASIS LEFT JOIN PRICETAG_LOOP " + _
                         "ON PRICETAG_BASIS.PTB_INDEX = PRICETAG_LOOP.PTL_INDEX "

            End If

            WherePara = SQLwhere.makeSQLWhere(CodeWh, WherePara)
            ' clsSQLEdit turns the chain code, user code and screen conditions into SQL text. The
            ' ORDER BY that follows keeps each header's loop rows next to each other, which the
            ' key-break merge below relies on.
            strSQL += WherePara

            'ソート追加
            strSQL = strSQL + " ORDER BY PTB_INDEX, PTL_LOOP_NO, PTL_LOOP_TYPE"

            'データ取得(Key単位)
            Engine.getDataDataSet(PtDetail, XmlFileName, strSQL)

            'ヘッダー部取得
            DsWork = PtDetail.Tables(0).Clone
            ' The clone holds the layout only. Merged rows are imported into it, and it becomes
            ' OutDs.Tables(0) even when it stays empty.
            OutDs.Tables.Add(DsWork)
            ' With no rows the method returns False, leaving the empty clone so that OutPutProc
            ' reports no data.
            If PtDetail.Tables(0).Select.Length = 0 Then
                Return False
            Else

                ' Row 0 seeds the merged row. Its own BN01/BI01 count as barcode slot 1 only
                ' when its loop type is "0", its PN01/PI01 as print slot 1 only when it is "1".
                ptrCnt = 0
                ptrTerm = 0
                ptrRow = PtDetail.Tables(0).Rows(0)
                ' OrderBy holds the current header key for the key-break test.
                OrderBy = PtDetail.Tables(0).Rows(0)("PTB_INDEX")

                ' A LEFT JOIN leaves the PTL_ columns null for a header with no loop rows.
                ' Such a header is exported with empty loop slots.
                LoopType = PtDetail.Tables(0).Rows(0)("PTL_LOOP_TYPE").ToString
                If LoopType = "1" Then
                    ptrTerm = 1
                ElseIf LoopType = "0" Then
                    ptrCnt = 1
                End If

                'コード順にデータを取得
                For Cx As Integer = 1 To PtDetail.Tables(0).Select.Length - 1

                    '１レコード作成
                    '※ヘッダーキーブレイク
                    If OrderBy = PtDetail.Tables(0).Rows(Cx)("PTB_INDEX") Then

                        'ループ区分0
                        If PtDetail.Tables(0).Rows(Cx)("PTL_LOOP_TYPE") = "0" Then

                            ' For example, take header 100 with rows of type 0, 0 and 1. Row 0
                            ' sets ptrCnt to 1. The second type 0 row raises ptrCnt to 2 and
                            ' copies its BN01/BI01 into BN02/BI02. The type 1 row raises ptrTerm
                            ' to 1 and copies its PN01/PI01 into slot 1. With BarcodeLoop 2, a
                            ' third type 0 row would only set OverLoopCnt and be dropped.
                            If ptrCnt >= BarcodeLoop Then
                                OverLoopCnt = True
                            Else
                                ptrCnt = ptrCnt + 1
                                Select Case ptrCnt
                                    Case 1 To 9
                                        ' A later row keeps its own values in its BN01/BI01
                                        ' aliases, so slot 1 of that row is the source for every
                                        ' target slot.
                                        ptrRow("BN0" + ptrCnt.ToString) = PtDetail.Tables(0).Rows(Cx)("BN01")
                                        ptrRow("BI0" + ptrCnt.ToString) = PtDetail.Tables(0).Rows(Cx)("BI01")
                                    Case Else
                                        ptrRow("BN" + ptrCnt.ToString) = PtDetail.Tables(0).Rows(Cx)("BN01")
                                        ptrRow("BI" + ptrCnt.ToString) = PtDetail.Tables(0).Rows(Cx)("BI01")

                                End Select
                            End If

                        End If

                        'ループ区分1
                        If PtDetail.Tables(0).Rows(Cx)("PTL_LOOP_TYPE") = "1" Then

                            ' Print slots follow the same rule as barcode slots, counted
                            ' separately by ptrTerm against PrintLoop.
                            If ptrTerm >= PrintLoop Then
                                OverLoopCnt = True
                            Else
                                ptrTerm = ptrTerm + 1
                                Select Case ptrTerm
                                    Case 1 To 9
                                        ptrRow("PN0" + ptrTerm.ToString) = PtDetail.Tables(0).Rows(Cx)("PN01")
                                        ptrRow("PI0" + ptrTerm.ToString) = PtDetail.Tables(0).Rows(Cx)("PI01")
                                    Case Else
                                        ptrRow("PN" + ptrTerm.ToString) = PtDetail.Tables(0).Rows(Cx)("PN01")
                                        ptrRow("PI" + ptrTerm.ToString) = PtDetail.Tables(0).Rows(Cx)("PI01")

                                End Select

                            End If

                        End If
                    Else

                        ' At a key break, every slot after the last filled one is blanked so that
                        ' values duplicated by the seed row's aliases do not leak. With
                        ' BarcodeLoop 3 and ptrCnt 1, BN02/BI02 and BN03/BI03 are cleared; with
                        ' ptrCnt 0, as for a type 1 or null seed, slot 1 is cleared too.
                        For ptrCnt = ptrCnt + 1 To BarcodeLoop
                            Select Case ptrCnt
                                Case 1 To 9
                                    ptrRow("BN0" + ptrCnt.ToString) = String.Empty
                                    ptrRow("BI0" + ptrCnt.ToString) = String.Empty
                                Case Else
                                    ptrRow("BN" + ptrCnt.ToString) = String.Empty
                                    ptrRow("BI" + ptrCnt.ToString) = String.Empty
                            End Select
                        Next ptrCnt

                        For ptrTerm = ptrTerm + 1 To PrintLoop
                            Select Case ptrTerm
                                Case 1 To 9
                                    ptrRow("PN0" + ptrTerm.ToString) = String.Empty
                                    ptrRow("PI0" + ptrTerm.ToString) = String.Empty
                                Case Else
                                    ptrRow("PN" + ptrTerm.ToString) = String.Empty
                                    ptrRow("PI" + ptrTerm.ToString) = String.Empty
                            End Select
                        Next ptrTerm

                        ' ImportRow copies the finished merged row into DsWork, and the working
                        ' row then becomes the first row of the next header.
                        DsWork.ImportRow(ptrRow)
                        ptrRow = PtDetail.Tables(0).Rows(Cx)

                        OrderBy = PtDetail.Tables(0).Rows(Cx)("PTB_INDEX")
                        ptrCnt = 0
                        ptrTerm = 0
                        ' The new header is seeded with the same rule as row 0.
                        LoopType = PtDetail.Tables(0).Rows(Cx)("PTL_LOOP_TYPE").ToString
                        If LoopType = "1" Then
                            ptrTerm = 1
                        ElseIf LoopType = "0" Then
                            ptrCnt = 1
                        End If
                    End If


                Next Cx

                'ヘッダーキーブレイク最終データ編集
                For ptrCnt = ptrCnt + 1 To BarcodeLoop
                    ' After the loop the last header has not been written yet, so its remaining
                    ' slots are blanked and it is imported here.
                    Select Case ptrCnt
                        Case 1 To 9
                            ptrRow("BN0" + ptrCnt.ToString) = String.Empty
                            ptrRow("BI0" + ptrCnt.ToString) = String.Empty
                        Case Else
                            ptrRow("BN" + ptrCnt.ToString) = String.Empty
                            ptrRow("BI" + ptrCnt.ToString) = String.Empty
                    End Select
                Next ptrCnt

                For ptrTerm = ptrTerm + 1 To PrintLoop
                    Select Case ptrTerm
                        Case 1 To 9
                            ptrRow("PN0" + ptrTerm.ToString) = String.Empty
                            ptrRow("PI0" + ptrTerm.ToString) = String.Empty
                        Case Else
                            ptrRow("PN" + ptrTerm.ToString) = String.Empty
                            ptrRow("PI" + ptrTerm.ToString) = String.Empty
                    End Select
                Next ptrTerm

                DsWork.ImportRow(ptrRow)

            End If


        Catch eE As Exception

            ' The error is rethrown after the message, so OutPutProc's handlers also report it and
            ' set result False.
            MsgBox(eE.Message + vbCrLf + eE.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Throw

        End Try

    End Function

End Class
