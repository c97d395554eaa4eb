' Form that exports database rows matching on-screen conditions to a CSV file and then stamps a
' status column on those rows with the current time. Display must run first: it creates scr from
' the screen XML, shows or hides the five condition rows, fills the combo boxes and creates GnXml,
' which restores the last output path. OutPutProc then checks the path, builds its conditions
' through makeSQLWhere, fills OutDs through getOutData, writes the CSV through Out and calls
' UpdateStatus. getOutData and UpdateStatus build their WHERE hash in the same way, so the update
' reaches the rows that were exported. On close, the path is written back to the settings file if
' an export was attempted.
Imports System.IO
Imports WeldeVio
Imports ZenmeRa
Imports GarleDex
Imports PrivoLia

Partial Public Class FrmOutputBase
    Inherits System.Windows.Forms.Form

#Region "宣言部"
    '情報継承クラス
    Public info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Passed to initOutputProc as the layout key, and used as the section key when reading and
    ''' writing the general settings XML.
    ''' </summary>
    Public DataID As String = "ORD"

    '' 出力関連クラス
    Public Out As clsOutputProc

    ''画面作成機能
    Public scr As clsScreenCtl

    ''' <summary>
    ''' Display loads the screen definition from DISPLAY_ID &amp; ".xml" in info.DIR_CHAIN_XML, so a
    ''' different value must be set before Display runs.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_FrmOutputBase"

    ''' <summary>
    ''' Used only as the message box caption in makeSQLWhere and rdo_CheckedChanged.
    ''' </summary>
    Public DISPLAY_NAME As String = "FrmOutputBase"

    ''' <summary>
    ''' Created in Display; getSetFileInfo and setSetFileInfo both use it, so neither works before
    ''' Display.
    ''' </summary>
    Public GnXml As clsGeneralXml

    '汎用設定XMLファイル名
    Public GnSetFile As String = "GN_DATA_OUTPUT_DISPSET.xml"
    ''' <summary>
    ''' Passed as the third argument of initOutputProc; nothing in this class assigns it, so it
    ''' stays 0 unless set from outside.
    ''' </summary>
    Public InputType As Integer
    ''' <summary>
    ''' Filled by getOutData, read by OutPutProc and set back to Nothing in OutPutProc's Finally
    ''' block.
    ''' </summary>
    Public OutDs As DataSet

    ''' <summary>
    ''' Key names under which the output type and file path are kept in the general settings XML.
    ''' </summary>
    Public Const c_OUT_TYPE As String = "OUT_TYPE"
    Public Const c_OUT_FILE As String = "OUT_FILE"

    ''' <summary>
    ''' Set at the start of every OutPutProc call, even one that fails validation; OnClosing saves
    ''' the path only when this is True.
    ''' </summary>
    Public DataOutFlg As Boolean = False


    Private strSelectRadioName As String
    ''' <summary>
    ''' Status column name looked up when rdoNoOutput becomes checked; makeSQLWhere adds it with
    ''' DBNull as a condition.
    ''' </summary>
    Private SelectOutputStatusColumn As String
    ''' <summary>
    ''' Suffix appended to a radio button name to form its extra-value key, e.g. "rdoNoOutput" &amp;
    ''' c_STATUS gives "rdoNoOutput_STATUS".
    ''' </summary>
    Public Const c_STATUS As String = "_STATUS"

    ''' <summary>
    ''' Rows passed to scr.getGroupDBDataRowArray and then to setComboBoxItemFromDataRowGroup in
    ''' makeWhereAddCombo.
    ''' </summary>
    Private ListDataDataRowAry() As DataRow
#End Region


#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' This constructor leaves info as Nothing, and Display and OutPutProc both read info, so info
    ''' must be assigned before either is called.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent の呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Keeps the shared information object that supplies chain code, user code, XML folder,
    ''' database engines and the history log.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = paraInfo
        'InitializeComponent の呼び出しの後で初期化を追加します。

    End Sub

#End Region


#Region "メソッド"


    '正常終了:True   異常終了:False
    Public Overridable Function OutPutProc() As Boolean
        ' Returns True on success, when no rows match, and when only the status update fails.
        ' Returns False on a missing layout, path errors, a declined prompt, a CSV write failure,
        ' or an exception, because the Catch blocks leave the default False. Validation happens
        ' before the form is disabled; the Finally block re-enables it on every path.
        Dim TH As PrivoLia.clsThreadDisplay = Nothing
        Try
            ' Set before any check, so even a cancelled attempt makes OnClosing save the path.
            DataOutFlg = True
            ' A new output object on each call; Finally releases it again.
            Out = New clsOutputProc(info.CHAIN_CODE, _
                                    info.USER_CODE, _
                                    info.DIR_CHAIN_XML, _
                                    info.HISTORY_OBJECT)

            ' False here means no output layout exists for DataID, and the export stops before any
            ' path checks.
            If Not Out.initOutputProc(DataID, 1, InputType) Then '初期化
                MsgBox("出力レイアウトの設定が行われていません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            'パスが空でないか   ''''''''''''''''''''''''''''''''''''''''''''
            If txtOutPath.Text = String.Empty Then
                MsgBox("出力ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            '存在するファイルかどうか   '''''''''''''''''''''''''''''''''''''
            If File.Exists(txtOutPath.Text) Then
                ' An existing file is overwritten only on Yes; any other answer cancels the
                ' export.
                If MsgBox("指定したファイルは既に存在します" & vbCrLf & "上書きしてもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then
                    Return False
                End If
            End If

            'ディレクトリかどうか   '''''''''''''''''''''''''''''''''''''''''
            If Directory.Exists(txtOutPath.Text) Then
                ' A path that names an existing folder passes the file check above but is rejected
                ' here.
                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            'パスは存在するか   '''''''''''''''''''''''''''''''''''''''''''''
            If Not Directory.Exists(Path.GetDirectoryName(txtOutPath.Text)) Then
                ' The parent folder must already exist, e.g. for C:\out\a.csv the folder C:\out is
                ' checked; nothing creates it.
                MsgBox("指定したパスは存在しません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' This hash only tests whether any condition was entered; getOutData builds its own
            ' hash for the query.
            Dim WHash As New IT2EXHashTable

            ' When the condition group is hidden there is no prompt, and the export is limited
            ' only by the chain and user code keys added in getOutData.
            If grpWhere.Visible Then
                makeSQLWhere(WHash)
                ' When rdoNoOutput is checked, makeSQLWhere adds the status key, so the count is
                ' not zero and this prompt is skipped.
                If WHash.Keys.Count = 0 Then
                    Dim msgResult As MsgBoxResult
                    msgResult = MsgBox("出力条件が指定されていません。" & vbCrLf & _
                                "対象の全データが出力されますがよろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "出力条件検査")
                    If msgResult = MsgBoxResult.No Then
                        Return False
                    End If
                End If
            End If

            ' Disabling the form blocks further input while the query and file write run; Finally
            ' sets Enabled back.
            Me.Enabled = False

            ' Each exit path below ends this display and then shows its own message box.
            TH = New PrivoLia.clsThreadDisplay
            TH.DisplayStartProc()

            'データ取得 	'''''''''''''''''''''''''''''''''''''''''''''''''''''
            getOutData()

            '件数が1件もなかった場合は終了
            If OutDs.Tables(0).Rows.Count = 0 Then
                ' Zero rows returns True without writing a file or updating status. If getOutData
                ' caught an error, OutDs has no table, so Tables(0) throws and the general Catch
                ' reports it.
                If Not IsNothing(TH) Then
                    TH.DisplayEndProc()
                End If
                TH = Nothing
                Me.Activate()
                MsgBox("該当データはありません", MsgBoxStyle.Exclamation, Me.Text)
                Return True
            End If

            '出力処理
            If Not Out.OutputDS2CSVforCK(OutDs, txtOutPath.Text, False) Then
                ' Writes OutDs to the chosen path as CSV through the output object set up by
                ' initOutputProc; False stops the export before any status is stamped.
                If Not IsNothing(TH) Then
                    TH.DisplayEndProc()
                End If
                TH = Nothing
                Me.Activate()
                MsgBox("ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Critical, Me.Text)
                Return False
            End If

            'ステータス更新処理   ''''''''''''''''''''''''''''''''''''''''''''''
            If Not UpdateStatus() Then
                ' The file is already written at this point, so a failed status update is reported
                ' but still returns True.
                If Not IsNothing(TH) Then
                    TH.DisplayEndProc()
                End If
                TH = Nothing
                Me.Activate()
                MsgBox("ファイル出力日付更新処理にてエラーが発生しました", MsgBoxStyle.Exclamation, Me.Text)
                Return True
            End If


            If Not IsNothing(TH) Then
                TH.DisplayEndProc()
            End If
            TH = Nothing
            Me.Activate()
            ' Processes pending window messages after Activate, before the completion message box
            ' appears.
            Application.DoEvents()
            MsgBox("ファイル出力が完了しました", MsgBoxStyle.Information, Me.Text)
            Return True
        Catch ioExcept As IT2InOutException
            ' Errors of this type show only their message; other exceptions below also show the
            ' stack trace. Both paths fall through and return False.
            If Not IsNothing(TH) Then
                TH.DisplayEndProc()
            End If
            TH = Nothing
            Me.Activate()
            MsgBox("ファイル出力処理に失敗しました" & vbCrLf & ioExcept.Message, MsgBoxStyle.Exclamation, Me.Text)
        Catch ex As Exception
            If Not IsNothing(TH) Then
                TH.DisplayEndProc()
            End If
            TH = Nothing
            Me.Activate()
            MsgBox("ファイル出力処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' Runs on every exit, including the early Returns. It clears the dataset and output
            ' object so the next call starts fresh, and ends the progress display if an earlier
            ' path did not.
            OutDs = Nothing
            Out = Nothing
            Me.Enabled = True
            If Not IsNothing(TH) Then
                TH.DisplayEndProc()
            End If
            TH = Nothing
            ' Forces a collection after the dataset reference is dropped.
            GC.Collect()
        End Try
    End Function


    Public Overridable Function getOutData() As Object
        ' Engine name, SQL ID and table name come from the screen definition's extra values. The
        ' engine is started if it is stopped, and the WHERE hash gets chain code, user code, then
        ' the on-screen conditions. The rows land in OutDs; no Return statement is reached, so the
        ' function result is Nothing. Errors are shown and swallowed, which leaves OutDs as an
        ' empty DataSet.
        Try
            OutDs = New DataSet

            Dim EngineName As String = scr.getExtraValue("ENGINE_NAME")
            Dim DataOutSQLID As String = scr.getExtraValue("DATA_OUT_SQL_ID")
            Dim DataOutTable As String = scr.getExtraValue("DATA_OUT_TABLE")
            Dim baseEngine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(EngineName)
            If baseEngine.engineStatus = False Then
                baseEngine.engineStart(True)
            End If

            Dim H_MacroWhere As New IT2EXHashTable
            Dim H_MacroValue As New IT2EXHashTable

            ' UpdateStatus repeats these same three steps against the same table, so its WHERE
            ' matches this query as long as the conditions are not edited in between.
            scr.setDBWhereHashChainCode(DataOutTable, H_MacroWhere)
            scr.setDBWhereHashUserCode(DataOutTable, H_MacroWhere)

            makeSQLWhere(H_MacroWhere)               'WHERE区作成

            ' The value macro hash is passed empty.
            baseEngine.getDataDataSet(OutDs, DataOutSQLID, H_MacroWhere, H_MacroValue)

        Catch ex As Exception
            MsgBox("aa" & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function


    Public Function UpdateStatus() As Boolean
        ' Returns False if the engine cannot start, the update template cannot be built, the
        ' generated SQL is empty, executeSQL returns nonzero, or any exception occurs. Returns
        ' True only after the statement runs.
        Try
            Dim _h_update As New IT2EXHashTable
            Dim _CSQLEdit As New clsSQLEdit
            Dim _CableData As DataRow = Nothing
            Dim EngineName, SQLDataOutTable, SQLUpdateId, StrSelectRadioStatus As String
            Dim _baseEngine As clsBaseEngine

            EngineName = scr.getExtraValue("ENGINE_NAME")
            SQLDataOutTable = scr.getExtraValue("DATA_OUT_TABLE")
            SQLUpdateId = scr.getExtraValue("DATA_UPDATE_SQL_ID")

            ' Uses the same key that rdo_CheckedChanged forms for rdoNoOutput ("rdoNoOutput" &
            ' "_STATUS"), so the column stamped here is the column that filter tests for DBNull.
            StrSelectRadioStatus = scr.getExtraValue("rdoNoOutput_STATUS")

            _baseEngine = info.DBECTL.getEngine(EngineName)
            If Not _baseEngine.engineStatus Then
                If Not _baseEngine.engineStart(True) Then
                    Return False
                End If
            End If

            ' _CableData starts as Nothing and is passed with the update SQL ID; a False result
            ' aborts before any SQL is built.
            If Not _baseEngine.makeDataRowUpdate(_CableData, SQLUpdateId) Then
                Return False
            End If

            Dim H_WhereMacro As New IT2EXHashTable
            ' Left as Nothing when passed to makeSQLUpdate.
            Dim H_UpdateMacro As IT2EXHashTable = Nothing

            scr.setDBWhereHashChainCode(SQLDataOutTable, H_WhereMacro)
            scr.setDBWhereHashUserCode(SQLDataOutTable, H_WhereMacro)

            ' When rdoNoOutput is checked, this WHERE also holds the status column with DBNull, as
            ' in the export query.
            makeSQLWhere(H_WhereMacro)

            '更新する(ステータス)
            _h_update.Add(StrSelectRadioStatus, Now)

            ' The SET part holds only the status column mapped to Now. Once stamped, those rows
            ' carry a value in that column, so a later export with rdoNoOutput checked no longer
            ' includes them.
            Dim strSQL As String = _CSQLEdit.makeSQLUpdate(_CableData, _h_update, H_WhereMacro, H_UpdateMacro, "")
            If strSQL = String.Empty Then
                Return False
            End If
            ' Any nonzero result from executeSQL is treated as failure.
            If _baseEngine.executeSQL(strSQL) <> 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function


    Public Overridable Sub Display()

        Try
            ' scr must exist before everything else here, and the visibility checks below read the
            ' control state after the setSimpleObjectProperty calls. Combos are grouped, then
            ' filled; GnXml is created before getSetFileInfo reads it; the start entry pairs with
            ' the end entry written in OnClosing.
            scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            scr.initScreen(Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            Me.Text = scr.getMyTitle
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


            ' The "from" label of a row shows only when that row is a pair: both text boxes, or,
            ' if the first text box is hidden, both combos. For example, txtWhere11 visible with
            ' txtWhere12 hidden hides lblFrom1 even if both combos are visible. Rows 2 to 5 follow
            ' the same rule.
            If txtWhere11.Visible Then
                If txtWhere11.Visible And txtWhere12.Visible Then
                    lblFrom1.Visible = True
                Else
                    lblFrom1.Visible = False
                End If

            ElseIf cboWhere11.Visible And cboWhere12.Visible Then
                lblFrom1.Visible = True
            Else
                lblFrom1.Visible = False

            End If


            If txtWhere21.Visible Then
                If txtWhere21.Visible And txtWhere22.Visible Then
                    lblFrom2.Visible = True
                Else
                    lblFrom2.Visible = False
                End If

            ElseIf cboWhere21.Visible And cboWhere22.Visible Then
                lblFrom2.Visible = True
            Else
                lblFrom2.Visible = False

            End If

            If txtWhere31.Visible Then
                If txtWhere31.Visible And txtWhere32.Visible Then
                    lblFrom3.Visible = True
                Else
                    lblFrom3.Visible = False
                End If

            ElseIf cboWhere31.Visible And cboWhere32.Visible Then
                lblFrom3.Visible = True
            Else
                lblFrom3.Visible = False

            End If

            If txtWhere41.Visible Then
                If txtWhere41.Visible And txtWhere42.Visible Then
                    lblFrom4.Visible = True
                Else
                    lblFrom4.Visible = False
                End If

            ElseIf cboWhere41.Visible And cboWhere42.Visible Then
                lblFrom4.Visible = True
            Else
                lblFrom4.Visible = False

            End If

            If txtWhere51.Visible Then
                If txtWhere51.Visible And txtWhere52.Visible Then
                    lblFrom5.Visible = True
                Else
                    lblFrom5.Visible = False
                End If

            ElseIf cboWhere51.Visible And cboWhere52.Visible Then
                lblFrom5.Visible = True
            Else
                lblFrom5.Visible = False

            End If

            'コンボボックスにDB値をセット
            Call setComboWhereGroup()

            ' Runs after setComboWhereGroup has assigned each combo to the condition group.
            Call setComboData()

            ' initWriteXml prepares the settings file; getSetFileInfo and setSetFileInfo both need
            ' it.
            GnXml = New clsGeneralXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, GnSetFile))
            Call GnXml.initWriteXml()
            getSetFileInfo()
            info.setProcHistory(Me.Text, Me.Text & "画面開始", 0)
        Catch e As Exception
            MsgBox("画面作成処理に失敗しました" & vbCrLf & _
                   e.Message & vbCrLf & _
                   e.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' データ出力処理汎用設定ファイル読み込み処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub getSetFileInfo()
        Try           'データ設定ファイル (書き込み可能)

            ' Both values are read under the user code and DataID. The saved path is restored only
            ' when OUT_TYPE is not empty; setSetFileInfo always writes "CSV", so after one save
            ' the path comes back. Errors leave the text box unchanged.
            Dim strOutType As String = GnXml.getValue(info.USER_CODE, DataID, c_OUT_TYPE)

            Dim strOutFile As String = GnXml.getValue(info.USER_CODE, DataID, c_OUT_FILE)

            If strOutType = String.Empty Then
                txtOutPath.Text = ""
            Else
                txtOutPath.Text = strOutFile
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' データ出力処理汎用設定ファイル書き込み処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub setSetFileInfo()
        Try           'データ設定ファイル (書き込み可能)

            ' Both values are staged, and xmlFileMake then writes the file; errors are ignored so
            ' closing continues.
            GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_TYPE, "CSV")

            GnXml.setEditValue(info.USER_CODE, DataID, c_OUT_FILE, txtOutPath.Text)

            GnXml.xmlFileMake()

        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub setComboData()
        Try


            ' Handlers are detached while items load so filling the combos does not copy values
            ' between them; they are attached again afterwards. On an error the message is shown
            ' and the form is disposed.
            setcboWhereEvent(False)       'コンボボックスのイベントを解除

            scr.setGroupDBData(grpWhere.Name)

            makeWhereAddCombo()

            setcboWhereEvent(True)        'コンボボックスのイベントを有効化

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & _
                   ex.Message & vbCrLf & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    Public Overridable Sub makeWhereAddCombo()          '検索条件のﾃﾞｰﾀ読込み
        Try

            ' Gets the condition group's rows and loads them into that group's combo boxes.
            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpWhere.Name)

            scr.setComboBoxItemFromDataRowGroup(grpWhere.Name, ListDataDataRowAry)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
    ''' <summary>
    ''' ComboBoxを使用して場合SQL分条件グループ分けメソッド
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub setComboWhereGroup()
        Try

            ' Each row's two combos are registered with the condition group; an error disposes the
            ' form.
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere11)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere12)

            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere21)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere22)

            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere31)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere32)

            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere41)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere42)

            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere51)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere52)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only the first combo of each row has a handler. Calls must alternate True and False, because
    ''' two True calls in a row attach the handler twice.
    ''' </summary>
    Public Overridable Sub setcboWhereEvent(ByVal EventFlg As Boolean)       'コンボボックスのイベント
        '引数　EventFlg:true  イベント設定
        '　　　EventFlg:false イベント解除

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

    ''' <summary>
    ''' Forwards to the overridable copy routine so a derived form can change the behaviour.
    ''' </summary>
    Private Sub cboWhere11_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        cboWhere11select12cbowhere12()
    End Sub
    Public Overridable Sub cboWhere11select12cbowhere12()
        ' Copies the "from" value into the "to" combo only while "to" is empty. For example,
        ' picking A in cboWhere11 with cboWhere12 blank sets it to A; picking B afterwards leaves
        ' it at A.
        If cboWhere12.Text = "" Then
            cboWhere12.Text = cboWhere11.Text
        End If
    End Sub

    Private Sub cboWhere21_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        cboWhere21select22cbowhere22()
    End Sub
    Public Overridable Sub cboWhere21select22cbowhere22()
        ' Same one-time copy as row 1, for row 2.
        If cboWhere22.Text = "" Then
            cboWhere22.Text = cboWhere21.Text
        End If
    End Sub


    Private Sub cboWhere31_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        cboWhere31select32cbowhere32()
    End Sub
    Public Overridable Sub cboWhere31select32cbowhere32()
        ' Same one-time copy as row 1, for row 3.
        If cboWhere32.Text = "" Then
            cboWhere32.Text = cboWhere31.Text
        End If
    End Sub

    Private Sub cboWhere41_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        cboWhere41select42cbowhere42()
    End Sub
    Public Overridable Sub cboWhere41select42cbowhere42()
        ' Same one-time copy as row 1, for row 4.
        If cboWhere42.Text = "" Then
            cboWhere42.Text = cboWhere41.Text
        End If
    End Sub

    Private Sub cboWhere51_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        cboWhere51select52cbowhere52()
    End Sub
    Public Overridable Sub cboWhere51select52cbowhere52()
        ' Same one-time copy as row 1, for row 5.
        If cboWhere52.Text = "" Then
            cboWhere52.Text = cboWhere51.Text
        End If
    End Sub

    Public Overridable Function makeSQLWhere(ByRef WHash As IT2EXHashTable) As Boolean
        ' Each row takes the first matching case: text pair as a from/to range, single text box,
        ' combo pair as a range, single combo. Visible text boxes take precedence over combos.
        ' Called by OutPutProc, getOutData and UpdateStatus, so all three see the same conditions.
        ' An error is shown and returns False.
        Try
            '条件部
            '条件１
            If txtWhere11.Visible And txtWhere12.Visible Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere11, txtWhere11.Name, txtWhere12, txtWhere12.Name, WHash)
            ElseIf txtWhere11.Visible And (Not txtWhere12.Visible) Then
                scr.setDBWhereHashWithTextBox(txtWhere11, txtWhere11.Name, WHash, "")
            ElseIf cboWhere11.Visible And cboWhere12.Visible Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere11, cboWhere11.Name, cboWhere12, cboWhere12.Name, WHash)
            ElseIf cboWhere11.Visible And (Not cboWhere12.Visible) Then
                scr.setDBWhereHashWithComboBox(cboWhere11, cboWhere11.Name, WHash, "")
            End If

            '条件２
            If txtWhere21.Visible And txtWhere22.Visible Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere21, txtWhere21.Name, txtWhere22, txtWhere22.Name, WHash)
            ElseIf txtWhere21.Visible And (Not txtWhere22.Visible) Then
                scr.setDBWhereHashWithTextBox(txtWhere21, txtWhere21.Name, WHash, "")
            ElseIf cboWhere21.Visible And cboWhere22.Visible Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere21, cboWhere21.Name, cboWhere22, cboWhere22.Name, WHash)
            ElseIf cboWhere21.Visible And (Not cboWhere22.Visible) Then
                scr.setDBWhereHashWithComboBox(cboWhere21, cboWhere21.Name, WHash, "")
            End If

            '条件３
            If txtWhere31.Visible And txtWhere32.Visible Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere31, txtWhere31.Name, txtWhere32, txtWhere32.Name, WHash)
            ElseIf txtWhere31.Visible And (Not txtWhere32.Visible) Then
                scr.setDBWhereHashWithTextBox(txtWhere31, txtWhere31.Name, WHash, "")

            ElseIf cboWhere31.Visible And cboWhere32.Visible Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere31, cboWhere31.Name, cboWhere32, cboWhere32.Name, WHash)

            ElseIf cboWhere31.Visible And (Not cboWhere32.Visible) Then
                ' For a single combo in row 3, hyphens are removed before the value enters the
                ' hash (1234-56-78 becomes 12345678). The box text is then reformatted with the
                ' pattern ####-##-##.
                cboWhere31.Text = Replace(cboWhere31.Text, "-", "")
                scr.setDBWhereHashWithComboBox(cboWhere31, cboWhere31.Name, WHash, "")
                cboWhere31.Text = Format(cboWhere31.Text, "####-##-##")
            End If

            '条件４
            If txtWhere41.Visible And txtWhere42.Visible Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere41, txtWhere41.Name, txtWhere42, txtWhere42.Name, WHash)
            ElseIf txtWhere41.Visible And (Not txtWhere42.Visible) Then
                scr.setDBWhereHashWithTextBox(txtWhere41, txtWhere41.Name, WHash, "")

            ElseIf cboWhere41.Visible And cboWhere42.Visible Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere41, cboWhere41.Name, cboWhere42, cboWhere42.Name, WHash)

            ElseIf cboWhere41.Visible And (Not cboWhere42.Visible) Then
                scr.setDBWhereHashWithComboBox(cboWhere41, cboWhere41.Name, WHash, "")

            End If

            '条件５
            If txtWhere51.Visible And txtWhere52.Visible Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere51, txtWhere51.Name, txtWhere52, txtWhere52.Name, WHash)
            ElseIf txtWhere51.Visible And (Not txtWhere52.Visible) Then
                scr.setDBWhereHashWithTextBox(txtWhere51, txtWhere51.Name, WHash, "")

            ElseIf cboWhere51.Visible And cboWhere52.Visible Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere51, cboWhere51.Name, cboWhere52, cboWhere52.Name, WHash)
            ElseIf cboWhere51.Visible And (Not cboWhere52.Visible) Then
                scr.setDBWhereHashWithComboBox(cboWhere51, cboWhere51.Name, WHash, "")
            End If

            ' Adds the status column with DBNull only while rdoNoOutput is checked; the column
            ' name comes from rdo_CheckedChanged.
            If rdoNoOutput.Checked Then
                WHash.Add(SelectOutputStatusColumn, System.DBNull.Value)
            End If

            Return True

        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbCrLf & _
                   ex.Message & vbCrLf & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try
    End Function

    Private Sub rdo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoNoOutput.CheckedChanged
        Try
            ' The event fires on both check and uncheck; unchecking returns here, so the last
            ' column name is kept, but makeSQLWhere only uses it while the button is checked.
            If Not DirectCast(sender, RadioButton).Checked Then Return

            strSelectRadioName = DirectCast(sender, RadioButton).Name

            If strSelectRadioName Is Nothing Or strSelectRadioName = "" Then Return

            ' Looks up the status column under the button name plus "_STATUS".
            SelectOutputStatusColumn = scr.getExtraValue(strSelectRadioName & c_STATUS)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & _
                   ex.Message & vbCrLf & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The dialog starts from the current path when there is one. After ShowDialog, a non-empty
        ' FileName replaces the text box; a cancelled dialog keeps its preset FileName, so the box
        ' keeps its value. Errors are ignored.
        Try
            If txtOutPath.Text <> String.Empty Then
                SaveFileDialog1.FileName = txtOutPath.Text
                SaveFileDialog1.InitialDirectory = txtOutPath.Text
            Else
                ' With no path entered, the dialog opens at the C drive root.
                SaveFileDialog1.InitialDirectory = "C:\"
            End If

            SaveFileDialog1.ShowDialog()

            If SaveFileDialog1.FileName <> String.Empty Then
                txtOutPath.Text = SaveFileDialog1.FileName
            End If


        Catch ex As Exception

        End Try

    End Sub

    '画面閉じる時
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Any toolbar button closes the form.
        Me.Close()
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base handler runs first so Closing subscribers can cancel; a cancelled close saves
        ' and logs nothing.
        MyBase.OnClosing(e)
        If e.Cancel Then Return
        Try

            ' Saves the output path only if OutPutProc was called during this session.
            If DataOutFlg Then
                setSetFileInfo() '汎用設定ファイル書き込み
            End If

            ' End-of-screen history entry matching the start entry written in Display.
            info.setProcHistory(Me.Text, Me.Text & "画面終了", 0) '  ログオフメッセージ出力
            'イベント解除
            Me.txtWhere11.setLeaveEvent(False)
            Me.txtWhere12.setLeaveEvent(False)
            Me.txtWhere21.setLeaveEvent(False)
            Me.txtWhere22.setLeaveEvent(False)
            Me.txtWhere31.setLeaveEvent(False)
            Me.txtWhere32.setLeaveEvent(False)
            Me.txtWhere41.setLeaveEvent(False)
            Me.txtWhere42.setLeaveEvent(False)
            Me.txtWhere51.setLeaveEvent(False)
            Me.txtWhere52.setLeaveEvent(False)

            Me.cboWhere11.setLeaveEvent(False)
            Me.cboWhere12.setLeaveEvent(False)
            Me.cboWhere21.setLeaveEvent(False)
            Me.cboWhere22.setLeaveEvent(False)
            Me.cboWhere31.setLeaveEvent(False)
            Me.cboWhere32.setLeaveEvent(False)
            Me.cboWhere41.setLeaveEvent(False)
            Me.cboWhere42.setLeaveEvent(False)
            Me.cboWhere51.setLeaveEvent(False)
            Me.cboWhere52.setLeaveEvent(False)

        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
