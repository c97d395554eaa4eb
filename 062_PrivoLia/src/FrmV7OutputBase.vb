' A form that exports database rows to a CSV or fixed-length file, with user-entered filter
' conditions. Display builds the screen from an XML screen definition through scr and restores the
' last format and path from GnXml. OutPutProc checks the output path and collects conditions
' through makeSQLWhere. It fills OutDs with getOutData, or with getOutDataPTG for the price-tag
' data IDs, optionally rescales a unit column, and writes the file through Out while a wait
' display runs. SetScheduler prepares the same form for unattended runs by clearing blnResultDisp,
' which mutes the completion message and replaces the on-screen conditions with a single date
' condition. Display must run before OutPutProc because scr, the combo lists and the restored path
' all come from it, and OnClosing writes the format and path back once an export has been
' attempted.
Imports System.IO
Imports IT2ShareInfo.clsShareInfo
Imports WeldeVio
Imports GarleDex
Imports ZenmeRa

''' <summary>
''' Base form for output screens; subclasses change behaviour by overriding getOutData,
''' makeSQLWhere, the combo copy routines and the KEY_Fn_Press hooks, and by setting DataID and
''' DISPLAY_ID before Display runs.
''' </summary>
Public Class FrmV7OutputBase
    Inherits System.Windows.Forms.Form

    'ソースファイルの一段目に次のフィールドを追加して下さい[IT2CtlSourceCreater]
    Public info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Selects the layout loaded by initOutputProc, the key under which GnXml stores settings, and
    ''' the unit column converted in OutPutProc; the values "PTB" and "PTS" send extraction to
    ''' getOutDataPTG instead of getOutData.
    ''' </summary>
    Public DataID As String = "ORD"


    ''' <summary>
    ''' Created anew at each OutPutProc call after the format is known, then set to Nothing in its
    ''' Finally, so it holds nothing between exports.
    ''' </summary>
    Public Out As clsOutputProc                        'プロシージャ移行に伴う共通処理Object

    ''' <summary>
    ''' Built in Display; getOutData, getOutDataPTG, makeSQLWhere and setWhereComboBox all
    ''' dereference it, so they fail if Display has not run or failed before creating it.
    ''' </summary>
    Public scr As GarleDex.clsScreenCtl    '[IT2AddNew]

    ''' <summary>
    ''' Display loads the screen definition DISPLAY_ID &amp; ".xml" from info.DIR_CHAIN_XML;
    ''' SetScheduler overwrites this from the schedule row before calling Display.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseList"           '[IT2AddNew]
    Public DISPLAY_NAME As String = "frmBaseList"                '[IT2AddNew]

    ''' <summary>
    ''' Per-user settings store, read by getSetFileInfo and written by setSetFileInfo, with values
    ''' keyed by USER_CODE, DataID and c_OUT_TYPE or c_OUT_FILE.
    ''' </summary>
    Public GnXml As WeldeVio.clsGeneralXml        '[IT2AddNew]
    ''' <summary>
    ''' Combined with info.DIR_CHAIN_XML in Display to locate the settings file.
    ''' </summary>
    Public GnSetFile As String = "GN_DATA_OUTPUT_DISPSET.xml" '[IT2AddNew]

    ''' <summary>
    ''' 1 means CSV and 2 means fixed length, set from the radio buttons in OutPutProc;
    ''' getOutDataPTG reads it to choose the loop layout file, so it must be set before extraction.
    ''' </summary>
    Public InputType As Integer
    ''' <summary>
    ''' Filled by getOutData or getOutDataPTG and read by OutPutProc; the exporter reads only
    ''' Tables(0), and the Finally block clears it after each run.
    ''' </summary>
    Public OutDs As DataSet
    'データ定数定義

    Public Const c_OUT_TYPE = "OUT_TYPE"
    ''' <summary>
    ''' Key names for the file format and the file path entries in the GnXml settings file.
    ''' </summary>
    Public Const c_OUT_FILE = "OUT_FILE"

    ''' <summary>
    ''' Schedule definition read by SetScheduler from info.DIR_XML, with one SCHEDULE row per
    ''' DATA_ID.
    ''' </summary>
    Public Const c_SCHEDULE_OUTPUT As String = "SCHEDULE_OUTPUT.xml"

    'グローバル変数定義
    Public DataOutFlg As Boolean = False
    ''' <summary>
    ''' True for interactive use. SetScheduler sets it False, which skips the completion message,
    ''' skips the user-code condition, and makes makeSQLWhere add only the RecvColn &gt;= StartDate
    ''' condition.
    ''' </summary>
    Public blnResultDisp As Boolean = True
    ''' <summary>
    ''' Compared with "&gt;=" against RecvColn in makeSQLWhere, so rows at or after this value are
    ''' selected.
    ''' </summary>
    Private StartDate As String                    'スケジューラ用終了日付
    ''' <summary>
    ''' Column name taken from the RECVDATE field of the matching schedule row.
    ''' </summary>
    Private RecvColn As String                     'スケジューラ用更新カラム
    ''' <summary>
    ''' Data IDs for which OutPutProc calls getOutDataPTG; the constants below name their loop
    ''' layout files: USR for CSV, USR_FIX for fixed length, and DEF as the fallback when the user
    ''' file is absent.
    ''' </summary>
    Public Const c_DataID_PriceTag As String = "PTB"
    Public Const c_DataID_PricePts As String = "PTS"
    Public Const c_OUT_PTB_DEF As String = "OUT_PTB_DEF.xml"
    Public Const c_OUT_PTB_USR As String = "OUT_PTB_USR.xml"
    Public Const c_OUT_PTB_USR_FIX As String = "OUT_PTB_USR_FIX.xml"
    Public Const c_OUT_PTS_DEF As String = "OUT_PTS_DEF.xml"
    Public Const c_OUT_PTS_USR As String = "OUT_PTS_USR.xml"
    Public Const c_OUT_PTS_USR_FIX As String = "OUT_PTS_USR_FIX.xml"
    ''' <summary>
    ''' Reset at the start of getOutDataPTG and set when a basis has more loop rows of one kind than
    ''' there are slots; OutPutProc then shows a warning after the output, and this warning is not
    ''' suppressed in scheduler mode.
    ''' </summary>
    Public OverLoopCnt As Boolean = False

    'NewDisp 2008.05.29
    Public Const NonDisplayFile As String = "NonDisplay.xml"
    ''' <summary>
    ''' These names are appended directly to the directory strings in info. NonDisplay.xml in
    ''' DIR_XML suppresses any wait display. NewDisplay.xml makes OutPutProc create a RunInOut
    ''' marker in DIR_WK and start the NewDispExe program instead of the in-process display.
    ''' </summary>
    Public Const NewDisplayFile As String = "\NewDisplay.xml"
    Public Const RunInOut As String = "\RunInOut"
    Public Const NewDispExe As String = "\IT2newDisp.exe"

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Leaves info unset; it must be assigned before Display or OutPutProc, since both read paths
    ''' and codes from it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


    End Sub

    ''' <summary>
    ''' Keeps the caller's shared-info object, which supplies every directory, code and DB engine
    ''' used below. KeyPreview lets the form see keys before its controls; ProcessCmdKey turns it
    ''' off while handling a key and back on afterwards.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '情報を保持
        info = paraInfo

        Me.KeyPreview = True

    End Sub

#End Region

#Region "データ出力"

    '****************************************************************
    '機能（概要）：データ出力全体をコントロールするプロシージャ
    '機能（詳細）：なし
    '変数　　　　：なし
    '返り値　　　：なし
    '機能説明　　：本処理は出力処理用のサブルーチンを呼び出します。
    '              出力処理モジュールがエラーとなった場合、エラー
    '              処理を行います。
    '備考　　　　：なし
    '履歴　　　　：新規作成　2003.10.21
    '****************************************************************
    Public Overridable Function OutPutProc(Optional ByRef result As Boolean = True) As Boolean
        ' The Boolean result reports whether the run was handled. It is True after the XML
        ' rejection, after no-data and after a finished export. It is False after a validation
        ' failure or a declined prompt, and also when an exception is caught, because the function
        ' then ends without a Return. The ByRef result says whether a file was actually written.
        ' It is set False on every validation failure, every write failure and every caught error.
        ' Declining the empty-condition prompt returns False without changing result. Wait-display
        ' cleanup is repeated on every exit path and again in Finally.
        Dim cShwWaitDisp As clsThreadDisplay
        ' Both flags start True and are cleared when their marker XML exists. NonDisp False means
        ' no wait display. Otherwise NewDisp False means the external program, and both True means
        ' clsThreadDisplay.
        Dim blnNonDisp As Boolean = True
        Dim blnNewDisp As Boolean = True

        Try
            ' Setting this before any validation makes OnClosing save the chosen format and path
            ' even if this run is abandoned.
            DataOutFlg = True
            result = True

            '帳票種別の判断
            If Me.rdoCsv.Checked = True Then
                InputType = 1
            ElseIf Me.rdoFix.Checked = True Then
                InputType = 2
            ElseIf rdoXml.Checked = True Then
                MsgBox("ＸＭＬファイルは処理できません", MsgBoxStyle.Exclamation, Me.Text)
                Return True
            End If

            'Webコール用クラスのインスタンス生成
            Out = New clsOutputProc(info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML, info.HISTORY_OBJECT)
            '処理に必要な設定ファイル読込み
            If Out.initOutputProc(DataID, 1, InputType) = False Then
                MsgBox("出力レイアウトの設定が行われていません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False
            End If

            '出力ファイルパスチェック
            If Me.txtOutPath.Text = String.Empty Then
                MsgBox("出力ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False
            End If

            'ファイルがあれば上書き確認
            If File.Exists(txtOutPath.Text) = True Then
                If MsgBox("指定したファイルは既に存在します" & ControlChars.CrLf & "上書きしてもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then
                    result = False
                    Return False
                End If
            End If

            If Directory.Exists(Me.txtOutPath.Text) = True Then
                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False
            End If

            'ファイルパスチェック
            If Directory.Exists(System.IO.Path.GetDirectoryName(Me.txtOutPath.Text)) = False Then
                MsgBox("指定したパスは存在しません", MsgBoxStyle.Exclamation, Me.Text)
                result = False
                Return False
            End If

            '出力条件を設定
            Dim WHash As New IT2EXHashTable
            Dim cnt As Integer
            If grpWhere.Visible = True Then
                makeSQLWhere(WHash)
                cnt = WHash.Keys.Count
                ' The check runs only when the condition group is shown. A No answer returns
                ' before the form is disabled or any wait display starts.
                If cnt = 0 Then
                    If MsgBox("出力条件が指定されていません。" & ControlChars.CrLf & "対象の全データが出力されますがよろしいですか？", _
                              MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "出力条件検査") = MsgBoxResult.No Then
                        Return False
                    End If
                End If
            End If

            ' Disabled so the user cannot start a second export or change inputs meanwhile;
            ' Finally re-enables it whatever the outcome.
            Me.Enabled = False

            'NewDisp 2008.06.12
            If File.Exists(info.DIR_XML & NonDisplayFile) = True Then
                blnNonDisp = False
            End If
            If File.Exists(info.DIR_XML & NewDisplayFile) = True Then
                blnNewDisp = False
            End If

            If blnNonDisp = True Then
                If blnNewDisp = False Then
                    Try
                        ' Creating the marker and starting the external program are best effort. A
                        ' failure is swallowed and the export continues without a wait display.
                        ' Each exit path deletes the marker, and File.Delete does not throw for a
                        ' missing file, so the repeated delete in Finally does nothing more.
                        createRunFile(info.DIR_WK & RunInOut)
                        Process.Start(info.DIR_BIN_NEW & NewDispExe, "1")
                    Catch ex As Exception
                    End Try
                Else
                    ' Local to this call, unlike the Wait field. Each cleanup sets it to Nothing
                    ' after DisplayEndProc, so the later cleanup in Finally does not end it twice.
                    cShwWaitDisp = New clsThreadDisplay
                    'クラス内で表示待機モードを開始
                    cShwWaitDisp.DisplayStartProc()
                End If
            End If


            Try


                '初期処理(出力用データ取得)
                '出力用データの取得
                If DataID = c_DataID_PriceTag Or DataID = c_DataID_PricePts Then
                    ' The price-tag IDs need loop rows flattened into columns, which only
                    ' getOutDataPTG does; every other DataID uses the screen definition's SQL ID
                    ' through getOutData.
                    getOutDataPTG()
                Else
                    getOutData()
                End If

                ' An empty first table is not an error: the display is stopped first so the
                ' message is not hidden behind it, and the function returns True.
                If OutDs.Tables(0).Rows.Count = 0 Then
                    Try
                        If blnNonDisp = True Then
                            If blnNewDisp = False Then
                                File.Delete(info.DIR_WK & RunInOut)
                            Else
                                If IsNothing(cShwWaitDisp) = False Then
                                    cShwWaitDisp.DisplayEndProc()
                                End If
                                cShwWaitDisp = Nothing
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    ' Brings the form forward after the wait display closes, so the message box
                    ' appears over this form.
                    Me.Activate()
                    MsgBox("該当データはありません", MsgBoxStyle.Information, Me.Text)
                    Return True
                End If

                '11.前存在担当者コードのUNIT変換 2004.06.07
                Dim Row As DataRow
                ' Only in this chain mode is one unit column per data ID rewritten with unit_X_10.
                ' DataIDs not listed leave col empty and skip the loop, and the chosen column must
                ' exist in OutDs.Tables(0).
                If info.CHAIN_MODE = 17001 Then
                    Dim col As String = String.Empty
                    Select Case DataID
                        Case "ORD"
                            col = "OD_ORDER_UNIT"
                        Case "SHI"
                            col = "OD_SHIP_ORDER_UNIT"
                        Case "REC"
                            col = "AD_ORDER_UNIT"
                        Case "SHO"
                            col = "POD_ORDER_UNIT"
                        Case "MTI"
                            col = "IM_UNIT_NUMBER"
                    End Select
                    If col <> String.Empty Then
                        For Each Row In OutDs.Tables(0).Rows
                            ' Replaces each value with ten times its value rounded to one decimal,
                            ' for example 2.34 becomes 23, and a null becomes 0.
                            Row(col) = unit_X_10(Row(col))
                        Next
                    End If
                End If

                ' Case 1 writes CSV and case 2 writes fixed length. Any other InputType writes
                ' nothing but still reaches the completion message. A write failure sets result
                ' False, which suppresses that message, but the function still returns True.
                Select Case Me.InputType
                    Case 1
                        If Out.OutputDS2CSV(OutDs, Me.txtOutPath.Text, False) = False Then
                            Try
                                If blnNonDisp = True Then
                                    If blnNewDisp = False Then
                                        File.Delete(info.DIR_WK & RunInOut)
                                    Else
                                        If IsNothing(cShwWaitDisp) = False Then
                                            cShwWaitDisp.DisplayEndProc()
                                        End If
                                        cShwWaitDisp = Nothing
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                            Me.Activate()
                            MsgBox("ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Exclamation, Me.Text)
                            result = False
                        Else
                        End If
                    Case 2
                        If Out.OutputDS2FIX(OutDs, Me.txtOutPath.Text, False) = False Then
                            Try
                                If blnNonDisp = True Then
                                    If blnNewDisp = False Then
                                        File.Delete(info.DIR_WK & RunInOut)
                                    Else
                                        If IsNothing(cShwWaitDisp) = False Then
                                            cShwWaitDisp.DisplayEndProc()
                                        End If
                                        cShwWaitDisp = Nothing
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                            Me.Activate()
                            MsgBox("ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Exclamation, Me.Text)
                            result = False
                        End If
                End Select
                Try
                    If blnNonDisp = True Then
                        If blnNewDisp = False Then
                            File.Delete(info.DIR_WK & RunInOut)
                        Else
                            If IsNothing(cShwWaitDisp) = False Then
                                cShwWaitDisp.DisplayEndProc()
                            End If
                            cShwWaitDisp = Nothing
                        End If
                    End If
                Catch ex As Exception

                End Try
                ' Stops the display, returns focus and lets pending paint messages run before any
                ' message box appears.
                Me.Activate()
                Application.DoEvents()

                'スケジューラ対応
                If blnResultDisp = True And result = True Then
                    MsgBox("ファイル出力が完了しました", MsgBoxStyle.Information, Me.Text)
                End If

                If OverLoopCnt Then
                    MsgBox("繰返し回数を超えるデータが存在しました", MsgBoxStyle.Exclamation, Me.Text)
                End If

                Return True

            Catch e As IT2InOutException
                '該当部分で回収できなかったエラーをキャッチ
                Try
                    If blnNonDisp = True Then
                        If blnNewDisp = False Then
                            File.Delete(info.DIR_WK & RunInOut)
                        Else
                            If IsNothing(cShwWaitDisp) = False Then
                                cShwWaitDisp.DisplayEndProc()
                            End If
                            cShwWaitDisp = Nothing
                        End If
                    End If
                Catch ex As Exception
                End Try
                Me.Activate()
                ' A clsOutputProc-specific exception shows only its message, while any other
                ' exception below also shows the stack trace; both set result False.
                MsgBox("ファイル出力処理に失敗しました" + vbCrLf + e.Message, MsgBoxStyle.Critical, Me.Text)
                result = False

            Catch e As Exception
                '表示待機モード解除
                Try
                    If blnNonDisp = True Then
                        If blnNewDisp = False Then
                            File.Delete(info.DIR_WK & RunInOut)
                        Else
                            If IsNothing(cShwWaitDisp) = False Then
                                cShwWaitDisp.DisplayEndProc()
                            End If
                            cShwWaitDisp = Nothing
                        End If
                    End If
                Catch ex As Exception
                End Try
                Me.Activate()
                MsgBox("ファイル出力処理に失敗しました" + vbCrLf + e.Message + vbCrLf + e.StackTrace, MsgBoxStyle.Critical, Me.Text)
                result = False
            End Try

        Finally
            ' Runs on every path, including the early validation returns. It drops the data and
            ' writer, re-enables the form, ends any display still running, and forces a collection
            ' so the export data set is released at once.
            OutDs = Nothing
            Out = Nothing
            Me.Enabled = True
            Try
                If blnNonDisp = True Then
                    If blnNewDisp = False Then
                        File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If IsNothing(cShwWaitDisp) = False Then
                            cShwWaitDisp.DisplayEndProc()
                        End If
                        cShwWaitDisp = Nothing
                    End If
                End If
            Catch ex As Exception
            End Try
            GC.Collect()
        End Try
    End Function
    '20050207 DB端末スピードUP
    Public Sub createRunFile(ByVal FilePath As String)

        ' File.Create truncates or creates the file and Using closes it at once, leaving an empty
        ' marker whose presence is all that matters; any I/O error is swallowed.
        Try
            Using fs As FileStream = File.Create(FilePath)
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' データ抽出
    ''' </summary>
    ''' <remarks>共通ルーチンにて取得する場合はこのプロシジャをオーバーロードする</remarks>
    Public Overridable Function getOutData()
        ' Declared without a return type, so it returns an Object that callers ignore; its effect
        ' is the new OutDs. The engine name, SQL ID and table name come from extra values in the
        ' screen definition, and the engine is started if it is not already running. The
        ' chain-code condition and the screen conditions go into the same hash, while
        ' UserWhereHash is passed empty. An exception is shown here and not rethrown, so
        ' OutPutProc carries on with whatever OutDs holds.
        Try
            OutDs = New DataSet

            ''抽出用SQLのIDを取得
            Dim engine_name As String = scr.getExtraValue("ENGINE_NAME")
            Dim sqlid As String = scr.getExtraValue("DATA_OUT_SQL_ID")
            Dim table_name As String = scr.getExtraValue("DATA_OUT_TABLE")

            'WHERE句用のハッシュテーブルの作成
            Dim eng As clsBaseEngine = info.DBECTL.getEngine(engine_name)
            'エンジンのステータス確認
            If eng.engineStatus = False Then
                eng.engineStart(True)
            End If

            Dim ChainWhereHash As New IT2EXHashTable
            Dim UserWhereHash As New IT2EXHashTable

            '中継コード用のハッシュテーブルセット
            scr.setDBWhereHashChainCode(table_name, ChainWhereHash)

            'ユーザーコード用のハッシュテーブルセット
            If blnResultDisp = True Then
                ' The user-code condition is added only in interactive mode and only when the
                ' engine reports a non-empty user-code column for the table.
                If eng.getUserCodeDBColumnErrorEmpty(table_name) <> String.Empty Then
                    scr.setDBWhereHashUserCode(table_name, ChainWhereHash)
                End If
            End If

            '追加条件を作成する(VBA関数）
            makeSQLWhere(ChainWhereHash)

            'DB抽出処理
            eng.getDataDataSet(OutDs, sqlid, ChainWhereHash, UserWhereHash)

        Catch e As Exception
            MsgBox("aa" & e.Message + vbCrLf + e.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Function


#End Region

#Region "画面制御"


    Public Overridable Sub Display()
        ' scr must be created and initialised from the DISPLAY_ID screen file before any control
        ' property is applied. The conditions rows are laid out first, setWhereComboBox then fills
        ' the visible combos, and only after that are the saved format and path restored. Any
        ' failure shows a message and leaves the form partly built.
        Try
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, (DISPLAY_ID & ".xml")))

            ' When the OEM flag is 1, the icon, background image, panel and toolbar images are
            ' taken from the OEM properties.
            If info.SYSTEM_OEM_FLG = 1 Then              'OEM対応 2007.12.19
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If
            Me.Text = scr.getMyTitle

            'スクリーン生成
            scr.setSimpleObjectProperty(rdoCsv)
            scr.setSimpleObjectProperty(rdoFix)
            scr.setSimpleObjectProperty(rdoXml)
            scr.setSimpleObjectProperty(lblPath)
            scr.setSimpleObjectProperty(grp)
            scr.setSimpleObjectProperty(grpWhere)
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

            ' The range label for each row appears only when both ends of the row are visible.
            ' Text boxes take precedence, so if txtWhere11 is visible the combos are ignored. For
            ' example, txtWhere11 visible with txtWhere12 hidden gives a single-value row with no
            ' label.
            If txtWhere11.Visible = True Then
                If (txtWhere11.Visible = True) And (txtWhere12.Visible = True) Then
                    lblFrom1.Visible = True
                Else
                    lblFrom1.Visible = False
                End If
            Else
                If (cboWhere11.Visible = True) And (cboWhere12.Visible = True) Then
                    lblFrom1.Visible = True
                Else
                    lblFrom1.Visible = False
                End If
            End If


            If txtWhere21.Visible = True Then
                If (txtWhere21.Visible = True) And (txtWhere22.Visible = True) Then
                    lblFrom2.Visible = True
                Else
                    lblFrom2.Visible = False
                End If
            Else
                If (cboWhere21.Visible = True) And (cboWhere22.Visible = True) Then
                    lblFrom2.Visible = True
                Else
                    lblFrom2.Visible = False
                End If
            End If

            If txtWhere31.Visible = True Then
                If (txtWhere31.Visible = True) And (txtWhere32.Visible = True) Then
                    lblFrom3.Visible = True
                Else
                    lblFrom3.Visible = False
                End If
            Else
                If (cboWhere31.Visible = True) And (cboWhere32.Visible = True) Then
                    lblFrom3.Visible = True
                Else
                    lblFrom3.Visible = False
                End If
            End If

            If txtWhere41.Visible = True Then
                If (txtWhere41.Visible = True) And (txtWhere42.Visible = True) Then
                    lblFrom4.Visible = True
                Else
                    lblFrom4.Visible = False
                End If
            Else
                If (cboWhere41.Visible = True) And (cboWhere42.Visible = True) Then
                    lblFrom4.Visible = True
                Else
                    lblFrom4.Visible = False
                End If
            End If

            If txtWhere51.Visible = True Then
                If (txtWhere51.Visible = True) And (txtWhere52.Visible = True) Then
                    lblFrom5.Visible = True
                Else
                    lblFrom5.Visible = False
                End If
            Else
                If (cboWhere51.Visible = True) And (cboWhere52.Visible = True) Then
                    lblFrom5.Visible = True
                Else
                    lblFrom5.Visible = False
                End If
            End If

            ' This must follow the property step, because it fills only the combos that step left
            ' visible.
            setWhereComboBox()

            'ユーザー定義情報ファイル定義（[IT2AddNew]）
            GnXml = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, GnSetFile))
            GnXml.initWriteXml()
            getSetFileInfo()
            ' Records the screen start in the processing history under the title read from the
            ' screen definition.
            info.setProcHistory(Me.Text, Me.Text + "画面開始", 0)
        Catch e As Exception
            MsgBox("画面作成処理に失敗しました" + vbCrLf + e.Message + vbCrLf + e.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
    End Sub

    Public Overridable Sub getSetFileInfo()
        ' An empty or unrecognised stored format falls back to CSV, and only "FIX" in any case
        ' selects fixed length. The path is restored only when a format was stored, so a stored
        ' path with no format gives an empty path box. Errors are swallowed, leaving the defaults.
        Dim sKube As String
        Try
            'ファイル形式
            sKube = GnXml.getValue(info.USER_CODE, DataID, c_OUT_TYPE)
            If sKube = String.Empty Then
                Me.rdoCsv.Checked = True
            ElseIf sKube.ToUpper = "CSV" Then
                Me.rdoCsv.Checked = True
            ElseIf sKube.ToUpper = "FIX" Then
                Me.rdoFix.Checked = True
            Else
                Me.rdoCsv.Checked = True
            End If

            'ファイルパス
            Dim sPath As String = GnXml.getValue(info.USER_CODE, DataID, c_OUT_FILE)
            If sKube = String.Empty Then
                Me.txtOutPath.Text = ""
            Else
                Me.txtOutPath.Text = sPath
            End If


        Catch e As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves the format, CSV unless fixed length is checked, then the current path text, and
    ''' xmlFileMake writes the file. Errors are swallowed so closing the form is never blocked.
    ''' </summary>
    Public Overridable Sub setSetFileInfo()

        Try
            'ファイル形式
            If Me.rdoCsv.Checked = True Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "CSV")
            ElseIf Me.rdoFix.Checked = True Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "FIX")
            Else
                GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "CSV")
            End If

            'ファイルパス
            GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_FILE, Me.txtOutPath.Text)
            GnXml.xmlFileMake()

        Catch e As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The copy handlers are detached while the lists are rebuilt, so clearing and filling the
    ''' "from" combos does not copy values into the "to" combos. Lists are loaded only for visible
    ''' "from" combos, and a visible "to" combo gets a copy of the same items, so both ends offer
    ''' identical choices.
    ''' </summary>
    Public Overridable Sub setWhereComboBox()
        Try
            setcboWhereEvent(False)
            '初期化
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
            If cboWhere11.Visible = True Then
                scr.setComboBoxItem(cboWhere11.Name, cboWhere11, Nothing)
                If cboWhere12.Visible = True Then
                    For cnt As Integer = 0 To cboWhere11.Items.Count - 1
                        cboWhere12.Items.Add(cboWhere11.Items(cnt))
                    Next
                End If
            End If

            If cboWhere21.Visible = True Then
                scr.setComboBoxItem(cboWhere21.Name, cboWhere21, Nothing)
                If cboWhere22.Visible = True Then
                    For cnt As Integer = 0 To cboWhere21.Items.Count - 1
                        cboWhere22.Items.Add(cboWhere21.Items(cnt))
                    Next
                End If
            End If

            If cboWhere31.Visible = True Then
                scr.setComboBoxItem(cboWhere31.Name, cboWhere31, Nothing)
                If cboWhere32.Visible = True Then
                    For cnt As Integer = 0 To cboWhere31.Items.Count - 1
                        cboWhere32.Items.Add(cboWhere31.Items(cnt))
                    Next
                End If
            End If

            If cboWhere41.Visible = True Then
                scr.setComboBoxItem(cboWhere41.Name, cboWhere41, Nothing)
                If cboWhere42.Visible = True Then
                    For cnt As Integer = 0 To cboWhere41.Items.Count - 1
                        cboWhere42.Items.Add(cboWhere41.Items(cnt))
                    Next
                End If
            End If

            If cboWhere51.Visible = True Then
                scr.setComboBoxItem(cboWhere51.Name, cboWhere51, Nothing)
                If cboWhere52.Visible = True Then
                    For cnt As Integer = 0 To cboWhere51.Items.Count - 1
                        cboWhere52.Items.Add(cboWhere51.Items(cnt))
                    Next
                End If
            End If
            setcboWhereEvent(True)
        Catch e As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + e.Message + vbCrLf + e.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Each of the five rows adds at most one condition, in this priority order: text range, single
    ''' text, combo range, single combo. Hidden rows add nothing. All conditions go into the
    ''' caller's hash, so calling this twice on one hash repeats the additions. A failure shows a
    ''' message and returns False, but callers do not check the return value.
    ''' </summary>
    Public Overridable Function makeSQLWhere(ByRef WHash As IT2EXHashTable) As Boolean

        Try
            If blnResultDisp = True Then
                'スケジューラから実行されていない場合
                '入力対象の検索条件の作成
                If (txtWhere11.Visible = True) And (txtWhere12.Visible = True) Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere11, txtWhere11.Name, txtWhere12, txtWhere12.Name, WHash)
                ElseIf (txtWhere11.Visible = True) And (txtWhere12.Visible = False) Then
                    scr.setDBWhereHashWithTextBox(txtWhere11, txtWhere11.Name, WHash, "")
                ElseIf (cboWhere11.Visible = True) And (cboWhere12.Visible = True) Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere11, cboWhere11.Name, cboWhere12, cboWhere12.Name, WHash)
                ElseIf (cboWhere11.Visible = True) And (cboWhere12.Visible = False) Then
                    scr.setDBWhereHashWithComboBox(cboWhere11, cboWhere11.Name, WHash, "")
                End If

                If (txtWhere21.Visible = True) And (txtWhere22.Visible = True) Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere21, txtWhere21.Name, txtWhere22, txtWhere22.Name, WHash)
                ElseIf (txtWhere21.Visible = True) And (txtWhere22.Visible = False) Then
                    scr.setDBWhereHashWithTextBox(txtWhere21, txtWhere21.Name, WHash, "")
                ElseIf (cboWhere21.Visible = True) And (cboWhere22.Visible = True) Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere21, cboWhere21.Name, cboWhere22, cboWhere22.Name, WHash)
                ElseIf (cboWhere21.Visible = True) And (cboWhere22.Visible = False) Then
                    scr.setDBWhereHashWithComboBox(cboWhere21, cboWhere21.Name, WHash, "")
                End If

                If (txtWhere31.Visible = True) And (txtWhere32.Visible = True) Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere31, txtWhere31.Name, txtWhere32, txtWhere32.Name, WHash)
                ElseIf (txtWhere31.Visible = True) And (txtWhere32.Visible = False) Then
                    scr.setDBWhereHashWithTextBox(txtWhere31, txtWhere31.Name, WHash, "")
                ElseIf (cboWhere31.Visible = True) And (cboWhere32.Visible = True) Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere31, cboWhere31.Name, cboWhere32, cboWhere32.Name, WHash)
                ElseIf (cboWhere31.Visible = True) And (cboWhere32.Visible = False) Then
                    scr.setDBWhereHashWithComboBox(cboWhere31, cboWhere31.Name, WHash, "")
                End If

                If (txtWhere41.Visible = True) And (txtWhere42.Visible = True) Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere41, txtWhere41.Name, txtWhere42, txtWhere42.Name, WHash)
                ElseIf (txtWhere41.Visible = True) And (txtWhere42.Visible = False) Then
                    scr.setDBWhereHashWithTextBox(txtWhere41, txtWhere41.Name, WHash, "")
                ElseIf (cboWhere41.Visible = True) And (cboWhere42.Visible = True) Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere41, cboWhere41.Name, cboWhere42, cboWhere42.Name, WHash)
                ElseIf (cboWhere41.Visible = True) And (cboWhere42.Visible = False) Then
                    scr.setDBWhereHashWithComboBox(cboWhere41, cboWhere41.Name, WHash, "")
                End If
                If (txtWhere51.Visible = True) And (txtWhere52.Visible = True) Then
                    scr.setDBWhereHashWithTextBoxFromTo(txtWhere51, txtWhere51.Name, txtWhere52, txtWhere52.Name, WHash)
                ElseIf (txtWhere51.Visible = True) And (txtWhere52.Visible = False) Then
                    scr.setDBWhereHashWithTextBox(txtWhere51, txtWhere51.Name, WHash, "")
                ElseIf (cboWhere51.Visible = True) And (cboWhere52.Visible = True) Then
                    scr.setDBWhereHashWithComboBoxFromTo(cboWhere51, cboWhere51.Name, cboWhere52, cboWhere52.Name, WHash)
                ElseIf (cboWhere51.Visible = True) And (cboWhere52.Visible = False) Then
                    scr.setDBWhereHashWithComboBox(cboWhere51, cboWhere51.Name, WHash, "")
                End If
            Else
                'スケジューラから実行されている場合
                scr.setDBWhereHash(RecvColn, 3, StartDate, WHash, ">=")
            End If

            Return True
        Catch e As Exception
            MsgBox("印刷処理に失敗しました" + vbCrLf + e.Message + vbCrLf + e.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any toolbar button closes the form, which goes through OnClosing.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        ' The dialog starts from the current path. On cancel the dialog keeps the preset name, so
        ' the box keeps its value, and an empty name leaves it untouched.
        Try
            If Me.txtOutPath.Text <> String.Empty Then
                SaveFileDialog1.FileName = Me.txtOutPath.Text
            End If
            SaveFileDialog1.ShowDialog()
            If SaveFileDialog1.FileName <> String.Empty Then
                Me.txtOutPath.Text = SaveFileDialog1.FileName
            End If

        Catch e2 As Exception

        End Try
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The settings are saved only when OutPutProc has run at least once, so simply opening and
        ' closing the form keeps the stored values. Then the close is logged and the leave events
        ' on all twenty condition controls are turned off. Errors are swallowed so closing always
        ' proceeds.
        Try
            'スケジューラ対応
            If DataOutFlg = True Then
                setSetFileInfo()
            End If
            info.setProcHistory(Me.Text, Me.Text + "画面終了", 0)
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
#End Region

    'ProcessCmdKeyのオーバーライド
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Bare F1 to F12 go to the overridable hooks and are consumed by returning True. A
        ' modified key such as Shift+F1 does not equal Keys.F1, so it falls to the base class with
        ' every other key. An exception shows a message and the function ends without a Return,
        ' giving False; Finally restores KeyPreview either way.
        Try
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
        Catch e As Exception
            MsgBox("画面処理に失敗しました" + vbCrLf + e.Message + vbCrLf + e.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function

#Region "共通ファンクション用ショートカット"

    ''' <summary>
    ''' Starts a wait display held in the Wait field, separate from the local display used by
    ''' OutPutProc; errors are swallowed.
    ''' </summary>
    Public Sub ShowWaitDisplay()
        Try
            Wait = New clsThreadDisplay
            'クラス内で表示待機モードを開始
            Wait.DisplayStartProc()
        Catch e As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Ends the display started by ShowWaitDisplay. If none was started, the call on Nothing throws
    ''' and is swallowed.
    ''' </summary>
    Public Sub closeWaitDisplay()
        Try
            Wait.DisplayEndProc()
            Wait = Nothing

        Catch e As Exception
        End Try


    End Sub

#End Region

#Region "ファンクションキー駆動用"
    'ファンクション定義用
    Public Overridable Sub KEY_F1_Press()
    End Sub

    ''' <summary>
    ''' Empty hooks that subclasses override; ProcessCmdKey calls them.
    ''' </summary>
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

    ''' <summary>
    ''' F12 closes the form by default.
    ''' </summary>
    Public Overridable Sub KEY_F12_Press()
        Me.Close()
    End Sub

    Public Overridable Sub KEY_PageUp_Press()
    End Sub

    Public Overridable Sub KEY_PageDown_Press()
    End Sub

#End Region

    ''' <summary>
    ''' Holds the display started by ShowWaitDisplay until closeWaitDisplay clears it.
    ''' </summary>
    Public Wait As clsThreadDisplay                  'クラス設定

    ''' <summary>
    ''' Fires for both user and code selection changes, but setWhereComboBox detaches it while the
    ''' lists are rebuilt.
    ''' </summary>
    Private Sub cboWhere11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere11.SelectedIndexChanged
        cboWhere11select2cbowhere12()
    End Sub

    ''' <summary>
    ''' Fills the "to" end only when it is empty, so choosing a "from" value sets up a one-value
    ''' range. For example, picking "A" with an empty "to" sets it to "A", while an existing "to"
    ''' value is kept.
    ''' </summary>
    Public Overridable Sub cboWhere11select2cbowhere12()
        If Me.cboWhere12.Text = "" Then
            Me.cboWhere12.Text = Me.cboWhere11.Text
        End If
    End Sub


    Private Sub cboWhere21_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhere21.SelectedIndexChanged
        cboWhere21select2cbowhere22()

    End Sub

    Public Overridable Sub cboWhere21select2cbowhere22()
        If Me.cboWhere22.Text = "" Then
            Me.cboWhere22.Text = Me.cboWhere21.Text
        End If
    End Sub


    Private Sub cboWhere31_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboWhere31.SelectedIndexChanged
        cboWhere31select2cbowhere32()

    End Sub

    Public Overridable Sub cboWhere31select2cbowhere32()
        If Me.cboWhere32.Text = "" Then
            Me.cboWhere32.Text = Me.cboWhere31.Text
        End If
    End Sub

    Private Sub cboWhere41_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboWhere41.SelectedIndexChanged
        cboWhere41select2cbowhere42()

    End Sub

    Public Overridable Sub cboWhere41select2cbowhere42()
        If Me.cboWhere42.Text = "" Then
            Me.cboWhere42.Text = Me.cboWhere41.Text
        End If
    End Sub

    Private Sub cboWhere51_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboWhere51.SelectedIndexChanged
        cboWhere51select2cbowhere52()

    End Sub

    Public Overridable Sub cboWhere51select2cbowhere52()
        If Me.cboWhere52.Text = "" Then
            Me.cboWhere52.Text = Me.cboWhere51.Text
        End If
    End Sub

    ''' <summary>
    ''' Only the five "from" combos copy into their partners, so only their handlers are toggled;
    ''' setWhereComboBox calls this with False before clearing and with True after filling.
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

#Region "SCHEDULE"

    '****************************************************************
    '機能（概要）：データ出力連続実行用関数
    '機能（詳細）：なし
    '変数　　　　：なし
    '返り値　　　：なし
    '機能説明　　：マスタ情報を取得する
    '備考　　　　：なし
    '履歴　　　　：新規作成　2007.02.20
    '****************************************************************
    Function SetScheduler(ByVal DataID As String, ByVal outPath As String, ByVal setStartDate As String) As Boolean

        ' The parameter DataID hides the field, so Me.DataID is needed to store it. The schedule
        ' file and a SCHEDULE table are required, and the first row whose DATA_ID matches supplies
        ' the screen ID and the update-date column. Any missing piece or exception returns False.
        Try
            '****************************************************************
            '引数の設定
            '****************************************************************
            Me.DataID = DataID          'データを出力するデータID(ORD,MTIなど)
            StartDate = setStartDate    '検索条件に追加する更新日付の終了日付

            '****************************************************************
            'スケジュール情報の読み込み
            '****************************************************************
            Dim PATH As String
            Dim Ods As DataSet
            Dim SchRows() As DataRow
            Dim Filter As String

            'SCHEDULE_OUTPUT.xmlの読み込み
            PATH = info.DIR_XML & c_SCHEDULE_OUTPUT
            If File.Exists(PATH) = False Then
                Return False
            End If
            Ods = New DataSet
            Ods.ReadXml(PATH)
            If Ods.Tables.Contains("SCHEDULE") = False Then
                'エラー処理
                Return False
            End If

            '更新日付のカラムの検索
            Filter = "DATA_ID = '" & Replace(DataID, "'", "''") & "'"
            SchRows = Ods.Tables("SCHEDULE").Select(Filter)
            If IsNothing(SchRows) = True Then
                Return False
            End If

            If SchRows.Length = 0 Then
                Return False
            Else
                ' A null DISP or RECVDATE makes these casts throw, which is caught and returns
                ' False.
                DISPLAY_ID = CType(SchRows(0)("DISP"), String)
                RecvColn = CType(SchRows(0)("RECVDATE"), String)
            End If

            ' Display must come after DISPLAY_ID is set, because it loads that screen file. The
            ' path is assigned afterwards so it overrides the one getSetFileInfo restored.
            ' blnResultDisp is cleared last, before any export, so the later OutPutProc runs in
            ' scheduler mode.
            Display()
            Me.txtOutPath.Text = outPath
            blnResultDisp = False

            Return True

        Catch e As Exception

            Return False
        End Try


    End Function
#End Region

    ''' <summary>
    ''' Builds one output row per PRICETAG_BASIS index. The index's PRICETAG_LOOP rows are flattened
    ''' into numbered column pairs: BNnn and BInn for loop type "0", PNnn and PInn for loop type
    ''' "1". The number of slots of each kind comes from BARCODE_LOOP and PRINT_LOOP in the loop
    ''' layout file. The query gives every row all slot columns, and rows are merged onto the first
    ''' row of each index group. Errors are shown and rethrown, so OutPutProc also reports them.
    ''' </summary>
    Public Overridable Function getOutDataPTG()


        Try
            OverLoopCnt = False
            OutDs = New DataSet

            ''抽出用SQLのIDを取得
            Dim engine_name As String = scr.getExtraValue("ENGINE_NAME")
            Dim table_name As String = scr.getExtraValue("DATA_OUT_TABLE")


            'WHERE句用のハッシュテーブルの作成
            Dim eng As clsBaseEngine = info.DBECTL.getEngine(engine_name)
            'エンジンのステータス確認
            If eng.engineStatus = False Then
                eng.engineStart(True)
            End If

            Dim ChainWhereHash As New IT2EXHashTable
            Dim UserWhereHash As New IT2EXHashTable

            '中継コード用のハッシュテーブルセット
            scr.setDBWhereHashChainCode(table_name, ChainWhereHash)

            ' Unlike getOutData, the user-code condition is added without asking the engine
            ' whether the table has a user-code column.
            If blnResultDisp = True Then
                'ユーザーコード用のハッシュテーブルセット
                scr.setDBWhereHashUserCode(table_name, ChainWhereHash)
            End If

            '追加条件を作成する(VBA関数）
            makeSQLWhere(ChainWhereHash)

            'ループ情報の取得
            Dim ODS_LOOP_Data As String
            Dim ODS_LOOP_Def As String
            Dim LoopDs As New DataSet
            Dim LoopRows() As DataRow
            Dim Loop1, Loop2 As Integer
            Dim DataDs As New DataSet
            Dim SelStr As String = String.Empty

            Dim SqlWhere As String
            Dim CreateSQL As New clsSQLEdit
            Dim dr As DataRow
            Dim OldBasisKey As String = String.Empty


            'DB抽出処理
            Select Case Me.InputType
                Case 1
                    Select Case Me.DataID
                        Case c_DataID_PriceTag
                            ODS_LOOP_Data = c_OUT_PTB_USR
                            ODS_LOOP_Def = c_OUT_PTB_DEF
                        Case c_DataID_PricePts
                            ODS_LOOP_Data = c_OUT_PTS_USR
                            ODS_LOOP_Def = c_OUT_PTS_DEF
                    End Select
                Case 2
                    Select Case Me.DataID
                        Case c_DataID_PriceTag
                            ODS_LOOP_Data = c_OUT_PTB_USR_FIX
                            ODS_LOOP_Def = c_OUT_PTB_DEF
                        Case c_DataID_PricePts
                            ODS_LOOP_Data = c_OUT_PTS_USR_FIX
                            ODS_LOOP_Def = c_OUT_PTS_DEF
                    End Select
            End Select

            ' The user layout takes precedence, and the default is used only when it is absent.
            ' With neither file this returns without adding a table to OutDs.
            Dim vOdsName As String = Path.Combine(info.DIR_CHAIN_XML, ODS_LOOP_Data)
            If File.Exists(vOdsName) = False Then
                vOdsName = Path.Combine(info.DIR_CHAIN_XML, ODS_LOOP_Def)
                If File.Exists(vOdsName) = False Then
                    Return False
                End If
            End If


            LoopDs = New DataSet
            LoopDs.ReadXml(vOdsName)
            If LoopDs.Tables.Contains("LOOP_INFO") = False Then
                Return False
            End If

            ' Only the first LOOP_INFO row is used; its two counts fix how many slot columns the
            ' query and the output have.
            LoopRows = LoopDs.Tables("LOOP_INFO").Select
            If IsNothing(LoopRows) = True Then
                Return False
            ElseIf LoopRows.Length = 0 Then
                Return False
            Else
                Loop1 = CType(LoopRows(0)("BARCODE_LOOP"), Integer)
                Loop2 = CType(LoopRows(0)("PRINT_LOOP"), Integer)
            End If
            ' Slot numbers are padded to two digits below 10. With BARCODE_LOOP 2 and PRINT_LOOP 1
            ' the list is BN01,BI01,BN02,BI02,PN01,PI01. Every alias reads the same loop-row
            ' column, so each query row repeats its own values in every slot, and slot 01 serves
            ' as the source when merging.
            For cnt As Integer = 1 To Loop1
                If cnt = 1 Then
                    SelStr &= "PTL_BARCODE_NO AS BN01,PTL_BARCODE_INFO AS BI01"
                Else
                    Select Case cnt
                        Case 1 To 9
                            SelStr &= ",PTL_BARCODE_NO AS BN0" & cnt.ToString & ",PTL_BARCODE_INFO AS BI0" & cnt.ToString
                        Case Else
                            SelStr &= ",PTL_BARCODE_NO AS BN" & cnt.ToString & ",PTL_BARCODE_INFO AS BI" & cnt.ToString
                    End Select
                End If
            Next

            For cnt As Integer = 1 To Loop2
                ' The print list omits its leading comma only when no barcode aliases come before
                ' it.
                If Loop1 = 0 And cnt = 1 Then
                    SelStr &= "PTL_PRINT_NO AS PN01,PTL_PRINT_INFO AS PI01"
                Else
                    Select Case cnt
                        Case 1 To 9
                            SelStr &= ",PTL_PRINT_NO AS PN0" & cnt.ToString & ",PTL_PRINT_INFO AS PI0" & cnt.ToString
                        Case Else
                            SelStr &= ",PTL_PRINT_NO AS PN" & cnt.ToString & ",PTL_PRINT_INFO AS PI" & cnt.ToString
                    End Select
                End If
            Next

            ' With both counts zero no aliases are added and all columns are selected. Otherwise
            ' the aliases come first and are followed by ",*", so the joined tables' own columns
            ' are also present.
            If SelStr = String.Empty Then
                SelStr = "SELECT * FROM PRICETAG_BASIS LEFT JOIN PRICETAG_LOOP ON PRICETAG_BASIS.PTB_INDEX = PRICETAG_LOOP.PTL_INDEX "
            Else
                SelStr = "SELECT " & SelStr & ",* FROM PRICETAG_BASIS LEFT JOIN PRICETAG_LOOP ON PRICETAG_BASIS.PTB_INDEX = PRICETAG_LOOP.PTL_INDEX "
            End If

            SqlWhere = CreateSQL.makeSQLWhere(ChainWhereHash, SqlWhere)
            ' Sorting by PTB_INDEX keeps each basis contiguous, which the merge loop needs because
            ' it detects a new group only by comparing each row with the previous key.
            SelStr &= SqlWhere & " ORDER BY PTB_INDEX, PTL_LOOP_NO, PTL_LOOP_TYPE"


            eng.getDataDataSet(DataDs, table_name, SelStr)
            ' The output table gets the query's columns but none of its rows; merged rows are
            ' added later with ImportRow, so they fit the schema.
            OutDs.Tables.Add(DataDs.Tables(0).Clone)
            ' No rows leaves an empty output table, which OutPutProc reports as no data.
            If DataDs.Tables(0).Select.Length = 0 Then
                Return False
            End If

            ' Slot 01 is already filled by the seed row's own aliases, so the barcode count starts
            ' at 1 only when the seed row is a barcode row (type "0"). The print count starts at 1
            ' only when the seed row is a print row (type "1").
            Dim cntBarcode As Integer = 0
            Dim cntTestPrint As Integer = 0
            ' dr is the seed row of the current group. Later rows of the same index write their
            ' slot-01 values into its next free slots, and the seed is imported once the group
            ' ends.
            dr = DataDs.Tables(0).Rows(0)

            OldBasisKey = CType(DataDs.Tables(0).Rows(0)("PTB_INDEX"), String)
            ' A basis row with no matching PRICETAG_LOOP row has a null loop type after the LEFT
            ' JOIN. In that case the basis is exported with empty loop slots.
            Dim vLoopType As String = Convert.ToString(DataDs.Tables(0).Rows(0)("PTL_LOOP_TYPE"))
            If vLoopType = "1" Then
                cntTestPrint = 1
            ElseIf vLoopType = "0" Then
                cntBarcode = 1
            End If

            ' For example, with BARCODE_LOOP 3, PRINT_LOOP 2 and an index whose rows are of type
            ' 0, 1 and 0: the seed sets the barcode count to 1, the print row fills PN01 and PI01,
            ' and the second barcode row fills BN02 and BI02. When the group ends, BN03, BI03,
            ' PN02 and PI02 are blanked.
            For cnt As Integer = 1 To DataDs.Tables(0).Select.Length - 1
                If OldBasisKey = DataDs.Tables(0).Rows(cnt)("PTB_INDEX") Then
                    If DataDs.Tables(0).Rows(cnt)("PTL_LOOP_TYPE") = "0" Then
                        ' Rows beyond the slot count are dropped and only flagged through
                        ' OverLoopCnt.
                        If cntBarcode >= Loop1 Then
                            OverLoopCnt = True
                        Else
                            cntBarcode += 1
                            Select Case cntBarcode
                                Case 1 To 9
                                    dr("BN0" & cntBarcode.ToString) = DataDs.Tables(0).Rows(cnt).Item("BN01")
                                    dr("BI0" & cntBarcode.ToString) = DataDs.Tables(0).Rows(cnt).Item("BI01")
                                Case Else
                                    dr("BN" & cntBarcode.ToString) = DataDs.Tables(0).Rows(cnt).Item("BN01")
                                    dr("BI" & cntBarcode.ToString) = DataDs.Tables(0).Rows(cnt).Item("BI01")
                            End Select
                        End If
                    End If
                    If DataDs.Tables(0).Rows(cnt)("PTL_LOOP_TYPE") = "1" Then
                        If cntTestPrint >= Loop2 Then
                            OverLoopCnt = True
                        Else
                            cntTestPrint += 1
                            Select Case cntTestPrint
                                Case 1 To 9
                                    dr("PN0" & cntTestPrint.ToString) = DataDs.Tables(0).Rows(cnt).Item("PN01")
                                    dr("PI0" & cntTestPrint.ToString) = DataDs.Tables(0).Rows(cnt).Item("PI01")
                                Case Else
                                    dr("PN" & cntTestPrint.ToString) = DataDs.Tables(0).Rows(cnt).Item("PN01")
                                    dr("PI" & cntTestPrint.ToString) = DataDs.Tables(0).Rows(cnt).Item("PI01")
                            End Select
                        End If
                    End If
                Else
                    ' When the key changes, slots past each count are blanked. This also clears
                    ' the seed's own values from the kind it did not belong to, because that count
                    ' started at 0. The finished row is then imported, and the current row becomes
                    ' the new seed with its counts reset.
                    For cnt2 As Integer = cntBarcode + 1 To Loop1
                        Select Case cnt2
                            Case 1 To 9
                                dr("BN0" & cnt2.ToString) = String.Empty
                                dr("BI0" & cnt2.ToString) = String.Empty
                            Case Else
                                dr("BN" & cnt2.ToString) = String.Empty
                                dr("BI" & cnt2.ToString) = String.Empty
                        End Select
                    Next
                    For cnt3 As Integer = cntTestPrint + 1 To Loop2
                        Select Case cnt3
                            Case 1 To 9
                                dr("PN0" & cnt3.ToString) = String.Empty
                                dr("PI0" & cnt3.ToString) = String.Empty
                            Case Else
                                dr("PN" & cnt3.ToString) = String.Empty
                                dr("PI" & cnt3.ToString) = String.Empty
                        End Select
                    Next
                    OutDs.Tables(0).ImportRow(dr)
                    dr = DataDs.Tables(0).Rows(cnt)
                    OldBasisKey = CType(DataDs.Tables(0).Rows(cnt)("PTB_INDEX"), String)
                    cntBarcode = 0
                    cntTestPrint = 0
                    vLoopType = Convert.ToString(DataDs.Tables(0).Rows(cnt)("PTL_LOOP_TYPE"))
                    If vLoopType = "1" Then
                        cntTestPrint = 1
                    ElseIf vLoopType = "0" Then
                        cntBarcode = 1
                    End If
                End If
            Next
            ' The last group is never followed by a key change inside the loop, so it is finished
            ' and imported here in the same way.
            For cnt2 As Integer = cntBarcode + 1 To Loop1
                Select Case cnt2
                    Case 1 To 9
                        dr("BN0" & cnt2.ToString) = String.Empty
                        dr("BI0" & cnt2.ToString) = String.Empty
                    Case Else
                        dr("BN" & cnt2.ToString) = String.Empty
                        dr("BI" & cnt2.ToString) = String.Empty
                End Select
            Next
            For cnt3 As Integer = cntTestPrint + 1 To Loop2
                Select Case cnt3
                    Case 1 To 9
                        dr("PN0" & cnt3.ToString) = String.Empty
                        dr("PI0" & cnt3.ToString) = String.Empty
                    Case Else
                        dr("PN" & cnt3.ToString) = String.Empty
                        dr("PI" & cnt3.ToString) = String.Empty
                End Select
            Next
            OutDs.Tables(0).ImportRow(dr)
        Catch e As Exception
            ' The message is shown here and the exception is rethrown, so OutPutProc also catches
            ' it and reports the export as failed.
            MsgBox(e.Message + vbCrLf + e.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 for a database null. A numeric value is rounded to one decimal with Decimal
    ''' rounding, which sends halves to the even digit, and then multiplied by 10: 12.34 gives 123
    ''' and 0.25 gives 2. A non-numeric value reaches the end without a Return and so gives 0. A
    ''' value too large for Integer makes CInt throw, and the exception is rethrown to OutPutProc.
    ''' </summary>
    Private Function unit_X_10(ByVal dbDataUnit As Object) As Integer
        Try
            If IsDBNull(dbDataUnit) = True Then
                Return 0
            End If

            If IsNumeric(dbDataUnit) = True Then
                Dim UnitDec As Decimal = System.Math.Round(CDec(dbDataUnit), 1)
                Return CInt(UnitDec * 10)
            End If

        Catch oExcept As Exception
            Throw oExcept
        End Try

    End Function
End Class
