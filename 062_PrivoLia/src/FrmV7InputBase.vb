' Provides a base WinForms screen for importing a data file of kind DataID (default "ORD") in CSV
' or fixed-length form. Display must run first: it builds the screen control scr, prepares the
' per-user settings XML and restores the last file type and path, and InputProc relies on both.
' InputProc checks the chosen file and, when the input definition uses auto numbering, checks that
' every user code of the chain's seller table has an auto-number master row. It then shows either
' an external display program or a clsThreadDisplay while clsV7InputProcMain reads the file, and
' finally reports the counts. On close the type and path are written back if an import was
' attempted, and F1 to F12 are routed to overridable hooks.
Imports IT2ShareInfo

Public Class FrmV7InputBase

    '**********************************************************************************
    '   機能：コンストラクタ
    ' 　引数：なし
    ' 戻り値：なし
    ' 機能説明：
    '**********************************************************************************
    Public Sub New()
        ' The parameterless form leaves info as Nothing, so Display and InputProc, which read
        ' info, need the other constructor.
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(ByRef paraInfo As clsShareInfo)
        MyBase.New()
        '   初期化
        InitializeComponent()
        ' Keeps the caller's shared info object; the directories, database control, chain code and
        ' user code used throughout all come from it.
        info = paraInfo

        ' KeyPreview is on here; ProcessCmdKey switches it off while a key is handled and back on
        ' afterwards.
        Me.KeyPreview = True
    End Sub
    Public info As clsShareInfo

    ''' <summary>
    ''' Data kind key: the section of the settings XML, the key for the input definition row, and
    ''' the value passed to DataInputFile.
    ''' </summary>
    Public DataID As String = "ORD"

    Public InputMain As clsV7InputProcMain
    Public InOut As clsInputProc

    Public scr As GarleDex.clsScreenCtl
    ''' <summary>
    ''' Display reads the screen definition file named by this id plus ".xml" under DIR_CHAIN_XML,
    ''' for example DISP_frmBaseList.xml.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseList"
    Public DISPLAY_NAME As String = "frmBaseList"
    Public GnXml As WeldeVio.clsGeneralXml
    Public GnSetFile As String = "GN_DATA_INPUT_DISPSET.xml"

    'ファイル種類　　CSV・固定長・ＸＭＬ
    Public InputType As Integer

    'タグ名
    Public Const c_IN_TYPE As String = "IN_TYPE"
    ''' <summary>
    ''' Both tags are read and written under the user code and DataID, so each user keeps a separate
    ''' type and path per data kind.
    ''' </summary>
    Public Const c_IN_FILE As String = "IN_FILE"

    ''' <summary>
    ''' Set at the start of every InputProc call, even one that then fails validation; OnClosing
    ''' saves the settings only when it is True.
    ''' </summary>
    Public DataOutFlg As Boolean = False

#Region "プロジェクト独自定数"

    '非表示定義ファイル名プロジェクト独自定数
    Private Const NonDisplayFile = "NonDisplay.xml"

    '新画面表示定義ファイル名プロジェクト独自定数
    Private Const NewDisplayFile = "\NewDisplay.xml"

    '新画面使用宣言ファイル名プロジェクト独自定数
    Private Const RunInOut = "\RunInOut"

#End Region

    ''' <summary>
    ''' Started from DIR_BIN_NEW after the RunInOut marker file is created in DIR_WK; the marker is
    ''' deleted once input ends.
    ''' </summary>
    Private Const NewDispExe As String = "\IT2newDisp.exe"
    ''' <summary>
    ''' User codes found without an auto-number master row; cleared at the start of each
    ''' AutoNumberSetting and listed in InputProc's message.
    ''' </summary>
    Private ErrList As New ArrayList
    ''' <summary>
    ''' These keys are resolved through scr.getExtraValue, so the engine and table names come from
    ''' the screen definition and need Display to have built scr.
    ''' </summary>
    Private Const ex_DB_ENGINE_MASTER As String = "DB_ENGINE_MASTER"
    Private Const ex_DB_AUTONUM_TABLE_NAME As String = "DB_AUTONUM_TABLE_NAME"
    Private Const ex_DB_SELLER_TABLE_NAME As String = "DB_SELLER_TABLE_NAME"

    ''' <summary>
    ''' Returns True after a successful import and when XML is selected. It returns False on a
    ''' failed check, missing auto-number rows (through Exit Try and the default return), a locked
    ''' file, rejected data or an exception. The order is: quick input checks, then the database
    ''' check, then the lock check, then the progress display and the import.
    ''' </summary>
    Public Overridable Function InputProc() As Boolean
        Dim wkDp As clsThreadDisplay
        ' These flags stay True when the named definition file is absent and become False when it
        ' exists; every cleanup block tests them the same way.
        Dim NonDisplayFileExistFlg As Boolean = True
        Dim NewDisplayFileExistFlg As Boolean = True
        Try

            DataOutFlg = True

            ' CSV maps to 1 and fixed length to 2; this is the file kind passed to DataInputFile.
            If RdoCsv.Checked = True Then
                InputType = 1
            ElseIf RdoFix.Checked = True Then
                InputType = 2
            ElseIf RdoXml.Checked = True Then
                MsgBox("ＸＭＬファイルは処理できません", MsgBoxStyle.Exclamation, Me.Text)
                Return True
            End If

            If txtInFile.Text = String.Empty Then
                MsgBox("入力ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' Checked first because File.Exists returns False for a directory, which would
            ' otherwise give the not-found message.
            If System.IO.Directory.Exists(txtInFile.Text) = True Then
                '指定ファイル名がディレクトリとして存在している場合
                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            If System.IO.File.Exists(txtInFile.Text) = False Then
                '指定ファイルが存在しない場合
                MsgBox("指定したファイルは存在しません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            Dim AutoNumErrFlg As Boolean = False

            '自動採番設定があるか確認する
            If AutoNumberSetting() = False Then
                AutoNumErrFlg = True
            End If

            '自動採番設定がない場合メッセージ出力
            If AutoNumErrFlg = True Then
                Dim msg As String
                msg = "自動採番マスタ設定が行われていません" & vbCrLf & _
                "自動採番マスタの設定後、再度ファイル入力を行ってください"

                If ErrList.Count > 0 Then
                    msg = msg & vbCrLf & "自動採番設定されていない利用者コード："

                    For pt As Integer = 0 To ErrList.Count - 1
                        msg = msg & vbCrLf & "[" & ErrList(pt) & "]"
                    Next
                End If

                MsgBox(msg, MsgBoxStyle.Exclamation, Me.Text)
                ' Exit Try skips the import; the Finally block still runs and the function ends
                ' with its default False. wkDp is still Nothing here, so that cleanup does
                ' nothing.
                Exit Try
            End If
            '---------------------------------------------------------------------
            ' 入力ファイルがオープンされていないか確認
            '---------------------------------------------------------------------
            Try
                ' File.Open with these arguments uses no sharing, so it fails while another
                ' process holds the file open; the handle is closed at once.
                System.IO.File.Open(txtInFile.Text.Trim, IO.FileMode.Open, IO.FileAccess.Read).Close()
            Catch ex As Exception
                MsgBox("指定したファイルは別プロセスで使用中のため処理を行えません" & vbCrLf & _
                       "ファイルを閉じてから実行してください", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End Try

            ' Disabled so no second import can start meanwhile; Finally re-enables it on every
            ' exit path.
            Me.Enabled = False

            If System.IO.File.Exists(info.DIR_XML & NonDisplayFile) = True Then
                '非表示定義ファイル存在時（新画面使用不可）
                NonDisplayFileExistFlg = False
            End If

            If System.IO.File.Exists(info.DIR_XML & NewDisplayFile) = True Then
                '新画面表示定義ファイル存在時（新画面使用可）
                NewDisplayFileExistFlg = False
            End If

            ' There are three outcomes. If the NonDisplay file is present, no progress display is
            ' shown. Otherwise, if NewDisplay is present, the marker file and the external program
            ' are used. Otherwise a clsThreadDisplay runs.
            If NonDisplayFileExistFlg = True Then
                '非表示定義ファイル存在時（新画面使用不可）
                If NewDisplayFileExistFlg = False Then
                    '新画面表示定義ファイル存在時（新画面使用可）
                    Try
                        ' The marker is created before the program starts; errors from either step
                        ' are swallowed and the import continues without the external display.
                        createRunFile(info.DIR_WK & RunInOut)
                        Process.Start(info.DIR_BIN_NEW & NewDispExe, "1")

                    Catch ex As Exception
                        '新画面ロードRUNファイルが作成できなかったり
                        '起動するプログラムが無い場合は、
                        '従来通り待機画面を表示します
                    End Try

                Else
                    wkDp = New clsThreadDisplay
                    wkDp.DisplayStartProc()

                End If

            End If

            ' A new instance is created per run, so the counts shown by ShowEndMessage belong to
            ' this import only.
            InputMain = New clsV7InputProcMain(info)
            ' False means the data was rejected; ErrMsg then holds the reason shown below.
            If InputMain.DataInputFile(Me.DataID, InputType, txtInFile.Text) = False Then
                Try
                    If NonDisplayFileExistFlg = True Then
                        '非表示定義ファイル存在時（新画面使用不可）
                        If NewDisplayFileExistFlg = False Then
                            '新画面表示定義ファイル存在時（新画面使用可）
                            System.IO.File.Delete(info.DIR_WK & RunInOut)
                        Else
                            ' Set to Nothing after ending so that the Finally block, which repeats
                            ' this cleanup, skips a second DisplayEndProc; File.Delete on an
                            ' already removed marker does not throw.
                            wkDp.DisplayEndProc()
                            wkDp = Nothing
                        End If
                    End If

                Catch ex As Exception

                End Try
                ' Brings the form back to the front after the progress display ends, so the
                ' message box appears over it.
                Me.Activate()
                MsgBox("データに不備があるため、入力処理は中止しました" & vbCrLf & vbCrLf & _
                        Me.InputMain.ErrMsg, MsgBoxStyle.Exclamation, Me.Text)

                Return False
            End If

            Try
                If NonDisplayFileExistFlg = True Then
                    '非表示定義ファイル存在時（新画面使用不可）
                    '新画面表示定義ファイル存在時（新画面使用可）
                    If NewDisplayFileExistFlg = False Then
                        System.IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If Not IsNothing(wkDp) Then
                            wkDp.DisplayEndProc()
                        End If
                        wkDp = Nothing
                    End If
                End If

            Catch ex As Exception

            End Try
            ' Processes pending window messages before the completion message is shown.
            System.Windows.Forms.Application.DoEvents()
            Me.Activate()
            ' An exception from ShowEndMessage is caught by the general handler below, so a
            ' finished import can still end with an error box and False.
            Me.ShowEndMessage()
            Return True

        Catch ex5 As IT2InOutException
            Try
                If NonDisplayFileExistFlg = True Then
                    '非表示定義ファイル存在時（新画面使用不可）
                    '新画面表示定義ファイル存在時（新画面使用可）
                    If NewDisplayFileExistFlg = False Then
                        System.IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If Not IsNothing(wkDp) Then
                            wkDp.DisplayEndProc()
                        End If
                        wkDp = Nothing
                    End If
                End If

            Catch ex As Exception

            End Try
            System.Windows.Forms.Application.DoEvents()
            Me.Activate()
            MsgBox(ex5.Message, MsgBoxStyle.Exclamation, Me.Text)
            Return False


        Catch Ex As Exception
            Try
                If NonDisplayFileExistFlg = True Then
                    '非表示定義ファイル存在時（新画面使用不可）
                    '新画面表示定義ファイル存在時（新画面使用可）
                    If NewDisplayFileExistFlg = False Then
                        System.IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If Not IsNothing(wkDp) Then
                            wkDp.DisplayEndProc()
                        End If
                        wkDp = Nothing
                    End If
                End If

            Catch ex2 As Exception

            End Try
            System.Windows.Forms.Application.DoEvents()
            Me.Activate()
            MsgBox("ファイル入力処理にてエラーが発生しました" & vbCrLf & _
                    Ex.Message & vbCrLf & _
                    Ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Return False
        Finally
            ' Runs on every exit, including the early validation returns; the repeated cleanup
            ' covers paths that reached no other cleanup.
            Me.Enabled = True
            Try
                If NonDisplayFileExistFlg = True Then
                    '非表示定義ファイル存在時（新画面使用不可）
                    '新画面表示定義ファイル存在時（新画面使用可）
                    If NewDisplayFileExistFlg = False Then
                        System.IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If Not IsNothing(wkDp) Then
                            wkDp.DisplayEndProc()
                        End If
                        wkDp = Nothing
                    End If
                End If

            Catch ex As Exception

            End Try
        End Try

    End Function
    ''' <summary>
    ''' Creates or truncates an empty file and closes it at once; only its existence matters, and
    ''' failures are ignored.
    ''' </summary>
    Private Sub createRunFile(ByVal FilePath As String)
        Try
            '   新画面表示のため
            '   表示開始通知ファイル作成
            Using Fs As IO.FileStream = IO.File.Create(FilePath)
            End Using
        Catch ex As Exception
        End Try
    End Sub
    Public Overridable Sub Display()
        Try
            ' scr is created first because the property calls below, the title and both
            ' auto-number queries all read from it.
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            '**************************************************************
            '***   OEM対応                                              ***
            '**************************************************************
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If


            ' The title taken from the screen definition also heads every message box and the
            ' process history entries.
            Me.Text = scr.getMyTitle()
            scr.setSimpleObjectProperty(Me.RdoCsv)
            scr.setSimpleObjectProperty(Me.RdoFix)
            scr.setSimpleObjectProperty(Me.RdoXml)
            scr.setSimpleObjectProperty(Me.grpForm)
            scr.setSimpleObjectProperty(Me.lblPath)

            Me.InOut = New clsInputProc(info.DBECTL, info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML)

            '汎用設定マスタの値取得
            GnXml = New WeldeVio.clsGeneralXml _
                        (System.IO.Path.Combine(info.DIR_CHAIN_XML, GnSetFile))
            '汎用Xmlファイル書き込み
            GnXml.initWriteXml()

            '   設定値の取得
            Call getSetFileInfo()
            ' Logs the screen start; OnClosing logs the matching end entry.
            info.setProcHistory(Me.Text, Me.Text & "画面開始", 0)
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & _
                ex.Message & vbCrLf & _
                ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


    ''' <summary>
    ''' The type match ignores case: "fix" becomes "FIX" and selects RdoFix, while an empty or any
    ''' other value selects CSV. The stored path is restored only when a type value exists. Any
    ''' exception leaves the controls as they were.
    ''' </summary>
    Public Overridable Sub getSetFileInfo()

        Try
            Dim Type As String = GnXml.getValue(info.USER_CODE, DataID, c_IN_TYPE)
            If Type = String.Empty Then
                RdoCsv.Checked = True
            ElseIf Type.ToUpper = "CSV" Then
                RdoCsv.Checked = True
            ElseIf Type.ToUpper = "FIX" Then
                RdoFix.Checked = True
            Else
                RdoCsv.Checked = True
            End If

            Dim FilePath As String = GnXml.getValue(info.USER_CODE, DataID, c_IN_FILE)
            If Type = String.Empty Then
                txtInFile.Text = ""
            Else
                txtInFile.Text = FilePath
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' An XML selection is stored as "CSV", so the next Display selects CSV. xmlFileMake writes the
    ''' edited values to the file, and errors are ignored.
    ''' </summary>
    Public Overridable Sub setSetFileInfo()

        Try
            If RdoCsv.Checked = True Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_IN_TYPE, "CSV")
            ElseIf RdoFix.Checked = True Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_IN_TYPE, "FIX")
            Else
                GnXml.setEditValue(info.USER_CODE, DataID, c_IN_TYPE, "CSV")
            End If

            GnXml.setEditValue(info.USER_CODE, DataID, c_IN_FILE, txtInFile.Text)
            GnXml.xmlFileMake()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Any toolbar button closes the form.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked( _
          ByVal sender As Object, _
          ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
          Handles LinkLabel1.LinkClicked

        '入力ファイルのパス（初回表示時のみ）
        If Me.txtInFile.Text <> "" Then
            ' The dialog starts from the entered path. Otherwise it keeps its last selection.
            Me.OpenFileDialog1.FileName = Me.txtInFile.Text
        End If

        ' After Cancel, FileName keeps its preset or earlier value, so the textbox receives that
        ' value again.
        OpenFileDialog1.ShowDialog()

        If OpenFileDialog1.FileName <> "" Then
            Me.txtInFile.Text = OpenFileDialog1.FileName
        End If
    End Sub
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Settings are saved only if InputProc ran at least once while this screen was open.
        If DataOutFlg = True Then
            Call setSetFileInfo()
        End If
        ' 終了処理をここに書く
        info.setProcHistory(Me.Text, Me.Text & "画面終了", 0)
    End Sub

    ''' <summary>
    ''' Reads the counters of the InputMain built by the last InputProc run, so it is called only
    ''' after DataInputFile succeeded; the rethrow hands errors to InputProc's handler.
    ''' </summary>
    Protected Overridable Sub ShowEndMessage()
        Try
            Dim wkstr As String
            wkstr = "ファイル入力が完了しました" & vbCrLf & vbCrLf & _
                     "新規件数(伝票) ： " & Me.InputMain.insertParentCount & " 件" & vbCrLf & _
                     "新規件数(明細) ： " & Me.InputMain.insertChildCount & " 件" & vbCrLf & _
                     "更新件数(伝票) ： " & Me.InputMain.updateParentCount & " 件" & vbCrLf & _
                     "更新件数(明細) ： " & Me.InputMain.updateChildCount & " 件" & vbCrLf & _
                     "エラー明細件数  ： " & Me.InputMain.errChildCount & " 件" & vbCrLf & _
                     "入力件数 　　　  ： " & Me.InputMain.insertCSVCount & " 件" & vbCrLf

            MsgBox(wkstr, MsgBoxStyle.Information, Me.Text)

        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Uses the public Wait field, which is separate from InputProc's local display;
    ''' closeWaitDisplay ends it.
    ''' </summary>
    Public Sub ShowWaitDisplay()
        Try
            Wait = New clsThreadDisplay

            Wait.DisplayStartProc()
        Catch ex As Exception

        End Try

    End Sub

    Public Sub closeWaitDisplay()

        Try

            ' Without a prior ShowWaitDisplay, Wait is Nothing and the resulting exception is
            ' swallowed.
            Wait.DisplayEndProc()
            Wait = Nothing
        Catch ex As Exception

        End Try

    End Sub

    Public Wait As clsThreadDisplay

    ''' <summary>
    ''' Returns True when the input definition does not use auto numbering or every user code has a
    ''' master row. Every code is checked, not only up to the first miss, so ErrList names each
    ''' missing one.
    ''' </summary>
    Private Function AutoNumberSetting() As Boolean
        Try
            '利用者コード配列
            Dim UserCodeArray As New ArrayList
            Dim retFlg As Boolean = False
            ErrList.Clear()
            ' When auto numbering is unused, only the definition check runs and both database
            ' queries are skipped.
            If ExistAutoNumberSettingOnInputFile() = True Then
                '********************************************
                '   自動採番の設定がある場合、判定処理を行う
                '********************************************
                '利用者コード配列取得
                Call getUserCodeArray(UserCodeArray)

                '利用者コード分判定
                For idx As Integer = 0 To UserCodeArray.Count - 1
                    If ExistAutoNumberMasterData(UserCodeArray(idx)) = False Then
                        retFlg = True
                    End If
                Next
            End If
            '********************************
            '   自動採番が必要なら、判定して返す
            '   採番設定が全部あればtrue
            '********************************
            If retFlg = True Then
                Return False
            End If
            '
            Return True
        Catch ex As Exception
            MsgBox("自動採番設定確認に失敗しました" & vbCrLf & _
                ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the in/out definition row for DataID, resolves its data definition file under
    ''' DIR_CHAIN_XML and asks that file whether auto numbering is used; errors go to
    ''' AutoNumberSetting, which reports them.
    ''' </summary>
    Private Function ExistAutoNumberSettingOnInputFile() As Boolean
        '採番設定のある受払いファイルを検索している
        Try
            Dim inout As New clsInOutXml
            Dim inoutDr As DataRow = Nothing
            Dim InputDefFile As String

            inout.initReadXml(info.DIR_CHAIN_XML)
            inout.getInOutDefineDr(inoutDr, Me.DataID, 1, 1)
            InputDefFile = inout.getDataDefFile(inoutDr)
            InputDefFile = System.IO.Path.Combine(info.DIR_CHAIN_XML, InputDefFile)

            Dim inputXml As New clsInputXml(InputDefFile)
            inputXml.initInputXml()

            If inputXml.getAutoNumberUse Then
                '処理対象の受払いファイル内で、商品コードの自動採番が使用されている場合
                Return True
            End If

            Return False

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Counts the rows for this chain and user code in the auto-number table; a count of zero
    ''' records userCD in ErrList and returns False.
    ''' </summary>
    Private Function ExistAutoNumberMasterData(ByVal userCD As String) As Boolean
        '************************************
        '   自動採番マスタ存在確認
        '************************************
        Dim DtSet As New DataSet()
        Try
            Dim DB As ZenmeRa.clsBaseEngine
            Dim Sql As String = String.Empty
            Dim Where As String = String.Empty
            Dim TABLE As String
            '自動採番設定テーブル名
            TABLE = scr.getExtraValue(ex_DB_AUTONUM_TABLE_NAME)

            'エンジン取得

            DB = info.DBECTL.getEngine(scr.getExtraValue(ex_DB_ENGINE_MASTER))
            ' Starts the engine only when it is not running; a failed start is raised with the
            ' engine's ERR_MSG.
            If DB.engineStatus = False Then
                If DB.engineStart(True) = False Then
                    Throw New Exception("自動採番情報取得：" & vbCrLf & DB.ERR_MSG)
                End If
            End If

            'WHERE項目の作成
            Where = Where & " WHERE " & DB.getChainCodeDBColumn(TABLE) & " = '" & Replace(info.CHAIN_CODE, "'", "''") & "'"
            Where = Where & " AND " & DB.getUserCodeDBColumn(TABLE) & " = '" & Replace(userCD, "'", "''") & "'"

            'SELECT文作成
            Sql = "SELECT COUNT(*) AS CNT FROM " & TABLE & Where

            'データ取得
            If DB.getDataDataSet(DtSet, TABLE, Sql) = False Then
                Throw New Exception("自動採番情報取得：" & vbCrLf & DB.ERR_MSG)
            End If

            'データ件数が0件
            If Integer.Parse(CStr(DtSet.Tables(0).Rows(0)("CNT"))) = 0 Then
                ErrList.Add(userCD)
                Return False
            End If

            Return True

            '_________________________
        Catch ex As Exception
            Throw ex
        Finally
            If Not DtSet Is Nothing Then
                DtSet.Dispose()
                DtSet = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Adds each distinct user code of the chain's seller table to the caller's list, with GROUP BY
    ''' removing duplicates. The list is not cleared first, so the caller passes a new one. Returns
    ''' True or throws.
    ''' </summary>
    Private Function getUserCodeArray(ByRef userCodeAry As ArrayList) As Boolean
        '************************************
        '   利用者コード配列取得
        '************************************
        Dim DtSet As New DataSet()
        Try
            Dim DB As ZenmeRa.clsBaseEngine
            Dim Sql As String = String.Empty
            Dim Where As String = String.Empty
            Dim GroupBy As String = String.Empty

            Dim TABLE As String
            'Seller
            TABLE = scr.getExtraValue(ex_DB_SELLER_TABLE_NAME)
            Dim UC As String = String.Empty

            'エンジン取得
            DB = info.DBECTL.getEngine(scr.getExtraValue(ex_DB_ENGINE_MASTER))
            If DB.engineStatus = False Then
                If DB.engineStart(True) = False Then
                    Throw New Exception("自動採番情報取得：" & vbCrLf & DB.ERR_MSG)
                End If
            End If

            UC = DB.getUserCodeDBColumn(TABLE)

            'WHERE項目の作成
            Where = Where & " WHERE " & DB.getChainCodeDBColumn(TABLE) & " = '" & Replace(info.CHAIN_CODE, "'", "''") & "'"

            '利用者コードでグルーピング
            GroupBy = GroupBy & " GROUP BY " & UC

            'SELECT文作成
            Sql = "SELECT " & UC & " FROM " & TABLE & Where & GroupBy

            'データ取得
            If DB.getDataDataSet(DtSet, TABLE, Sql) = False Then
                Throw New Exception("自動採番情報取得：" & vbCrLf & DB.ERR_MSG)
            End If

            For Each wkDr As DataRow In DtSet.Tables(0).Rows
                userCodeAry.Add(wkDr(DB.getUserCodeDBColumn(TABLE)))
            Next

            Return True

            '_________________________
        Catch ex As Exception
            Throw ex
        Finally
            If Not DtSet Is Nothing Then
                DtSet.Dispose()
                DtSet = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' keyData includes modifier flags, so only unmodified F1 to F12 match, and Shift+F1 goes to
    ''' the base handler. A handled key returns True so it is not processed further. An exception
    ''' shows an error and returns the default False.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Try
            '通常のキー処理にファンクションキー処理を乗せるため
            ' フォームのキープレビュープロパティを切っておく
            Me.KeyPreview = False
            Dim Key As Keys = keyData
            Select Case Key
                Case Keys.F1
                    '   新規
                    Call KEY_F1_Press()
                    Return True
                Case Keys.F2
                    Call KEY_F2_Press()
                    Return True
                Case Keys.F3
                    Call KEY_F3_Press()
                    Return True
                Case Keys.F4
                    Call KEY_F4_Press()
                    Return True
                Case Keys.F5
                    Call KEY_F5_Press()
                    Return True
                Case Keys.F6
                    Call KEY_F6_Press()
                    Return True
                Case Keys.F7
                    Call KEY_F7_Press()
                    Return True
                Case Keys.F8
                    Call KEY_F8_Press()
                    Return True
                Case Keys.F9
                    Call KEY_F9_Press()
                    Return True
                Case Keys.F10
                    Call KEY_F10_Press()
                    Return True
                Case Keys.F11
                    Call KEY_F11_Press()
                    Return True
                Case Keys.F12
                    Call KEY_F12_Press()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch Ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & _
                    Ex.Message & vbCrLf & _
                    Ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' Runs after each Return as well, so KeyPreview is always switched back on.
            Me.KeyPreview = True
        End Try
    End Function

    ''' <summary>
    ''' Empty hooks for derived screens; in this class only F12 does anything, closing the form.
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
        Me.Close()
    End Sub
End Class
