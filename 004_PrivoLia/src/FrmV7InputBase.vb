' Implements a base input form: the user picks a CSV or fixed-length file, the form checks it, and
' the file is handed to clsV7InputProcMain for import. Display must run first, because it builds
' the screen controller scr, the clsInputProc and the settings XML wrapper, and restores the last
' file type and path saved for the user and DataID. Before importing, InputProc checks that
' automatic-numbering master rows exist for every user code whenever the input definition asks for
' automatic numbering. Marker files choose how progress is shown: no display, an external notifier
' tracked by a run file, or an in-process clsThreadDisplay. Closing saves the settings once an
' import has been attempted, and F1–F12 go to overridable hooks.
Option Explicit On 

''' <summary>
''' Derived forms customise behaviour by overriding InputProc, Display, getSetFileInfo,
''' setSetFileInfo, ShowEndMessage and the KEY_Fn_Press hooks, or by replacing DataID and DISPLAY_ID
''' before Display runs.
''' </summary>
Public Class FrmV7InputBase

#Region " 変数定義 "
    '***************************************************************************
    '                           変数定義
    '***************************************************************************
    '----- クラス変数宣言
    ' 共通情報
    Public info As IT2ShareInfo.clsShareInfo
    ' データID
    Public DataID As String = "ORD"
    ' 入力処理メイン
    Public InputMain As clsV7InputProcMain
    ' XMLファイル制御
    Public InOut As clsInputProc
    ' 画面名
    Public DISPLAY_ID As String = "DISP_frmBaseList"
    Public DISPLAY_NAME As String = "frmBaseList"

    ''' <summary>
    ''' Created in Display; the auto-numbering queries read their engine and table names through it,
    ''' so Display must have succeeded before InputProc is called.
    ''' </summary>
    Public scr As GarleDex.clsScreenCtl

#End Region

#Region " 設定ファイル関連 "

    '***************************************************************************
    '                           設定ファイル関連
    '***************************************************************************
    ' XMLファイル操作クラス
    Public GnXml As WeldeVio.clsGeneralXml
    ''' <summary>
    ''' Resolved under info.DIR_CHAIN_XML; it holds the last file type and path, keyed by user code
    ''' and DataID.
    ''' </summary>
    Public GnSetFile As String = "GN_DATA_INPUT_DISPSET.xml"    ' 設定ファイル

    ''' <summary>
    ''' Set only in InputProc (1 for CSV, 2 for fixed-length) and passed to DataInputFile; if no
    ''' radio button is checked it keeps its earlier value, which is 0 before the first run.
    ''' </summary>
    Public InputType As Integer    ' 入力種別

    ' 設定ファイル（XML）タグ名
    Public Const c_IN_TYPE As String = "IN_TYPE"                ' ファイル形式
    Public Const c_IN_FILE As String = "IN_FILE"                ' ファイル形式

    ''' <summary>
    ''' InputProc sets this to True before any validation, so OnClosing saves settings after any
    ''' attempt, even a rejected one; closing without an attempt leaves the XML untouched.
    ''' </summary>
    Public DataOutFlg As Boolean = False


#End Region

#Region "定数定義"
    ''' <summary>
    ''' Only the presence of these marker files in info.DIR_XML is tested; their contents are never
    ''' read.
    ''' </summary>
    Private Const NonDisplayFile As String = "NonDisplay.xml"
    Private Const NewDisplayFile As String = "\NewDisplay.xml"
    ''' <summary>
    ''' Empty file kept in info.DIR_WK while the external notifier runs; every exit path of
    ''' InputProc deletes it.
    ''' </summary>
    Private Const RunInOut As String = "\RunInOut"
    Private Const NewDispExe As String = "\IT2newDisp.exe"
    ''' <summary>
    ''' Keys passed to scr.getExtraValue to obtain the database engine name and the table names used
    ''' by the auto-numbering checks.
    ''' </summary>
    Private Const ex_DB_ENGINE_MASTER As String = "DB_ENGINE_MASTER"
    Private Const ex_DB_AUTONUM_TABLE_NAME As String = "DB_AUTONUM_TABLE_NAME"
    Private Const ex_DB_SELLER_TABLE_NAME As String = "DB_SELLER_TABLE_NAME"
#End Region


#Region " フォーム作成コード "
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    '引数有り（共通情報渡し）
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        ' Only this constructor sets info; after the parameterless one, info is Nothing and
        ' Display and InputProc would fail on their first use of it.
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = paraInfo
        KeyPreview = True

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

#End Region

    '入力処理実行
    Public Overridable Function InputProc() As Boolean

        ' Inverted flags: False means the marker file exists. NoDispFlg is tested first, so
        ' NonDisplay.xml wins when both markers exist.
        Dim NoDispFlg As Boolean = True
        Dim NewDispFlg As Boolean = True
        ' Assigned only in the in-process display mode; every cleanup branch tests IsNothing
        ' before ending it.
        Dim dis As clsThreadDisplay

        Try
            DataOutFlg = True

            ' 入力ファイル形式の取得
            If RdoCsv.Checked = True Then
                InputType = 1
            ElseIf RdoFix.Checked = True Then
                InputType = 2
            ElseIf RdoXml.Checked = True Then
                ' The XML choice shows a message and returns True without importing anything.
                MsgBox("ＸＭＬファイルは処理できません", MsgBoxStyle.Exclamation, Me.Text)
                Return True
            End If

            ' 入力ファイル名存在チェック
            If Me.txtInFile.Text = String.Empty Then
                MsgBox("入力ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' 指定ファイル名がすでに存在するディレクトリになっていないか
            If System.IO.Directory.Exists(Me.txtInFile.Text) Then
                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' 指定ファイルの存在チェック
            If System.IO.File.Exists(Me.txtInFile.Text) = False Then
                MsgBox("指定したファイルは存在しません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' 自動採番設定されていない利用者コードが存在する場合
            Dim ZeroFlg As Boolean = False
            ' AutoNumberSetting also returns False after an exception, which it has already
            ' reported, so ErrList may then be empty or partial; that is why the code list is
            ' appended only when it has entries.
            If AutoNumberSetting() = False Then
                ZeroFlg = True
            End If

            If ZeroFlg = True Then
                ' メッセージを組み立て
                Dim ErrMsg As String = "自動採番マスタ設定が行われていません" & vbCrLf & _
                                       "自動採番マスタの設定後、再度ファイル入力を行ってください"
                ' Example: ErrList holding "U01" and "U02" adds the heading line, then the lines
                ' "[U01]" and "[U02]".
                If ErrList.Count > 0 Then
                    ErrMsg = ErrMsg & vbCrLf & "自動採番設定されていない利用者コード："
                    With ErrList
                        For i As Integer = 0 To ErrList.Count - 1
                            ErrMsg = ErrMsg & vbCrLf & "[" & ErrList(i) & "]"
                        Next
                    End With
                End If
                ' 終了メッセージを表示し処理を終了
                MsgBox(ErrMsg, MsgBoxStyle.Exclamation, Me.Text)
                ' Exit Function returns the Boolean default False; the form has not been disabled
                ' yet, and the Finally block still runs with dis still Nothing.
                Exit Function
            End If

            ' 入力ファイルの排他チェック
            Try
                ' File.Open with only mode and access requests no sharing, so the call fails while
                ' another process holds the file open; the stream is closed at once.
                Dim oStrm As IO.FileStream
                oStrm = IO.File.Open(Me.txtInFile.Text.Trim, IO.FileMode.Open, IO.FileAccess.Read)
                oStrm.Close()
            Catch ex As Exception
                MsgBox("指定したファイルは別プロセスで使用中のため処理を行えません" & vbCrLf & "ファイルを閉じてから実行してください", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End Try
            ' The form stays disabled until the Finally block re-enables it on every path.
            Me.Enabled = False

            '処理種別によってダイアログを表示する
            If System.IO.File.Exists(info.DIR_XML & NonDisplayFile) = True Then
                NoDispFlg = False
            End If

            If System.IO.File.Exists(info.DIR_XML & NewDisplayFile) = True Then
                NewDispFlg = False
            End If

            ' Empty branch: with NonDisplay.xml present, no progress display is shown at all.
            If NoDispFlg = False Then

            ElseIf NewDispFlg = False Then

                ' Failures are swallowed, so the import goes ahead even if the run file or the
                ' notifier cannot be started.
                Try
                    '入力処理の判定用ファイルの作成
                    createRunFile(info.DIR_WK & RunInOut)
                    '入力告知を表示する専用のアプリケーション起動
                    Dim arg As String = "1"
                    System.Diagnostics.Process.Start(info.DIR_BIN_NEW & NewDispExe, arg)
                Catch ex As Exception

                End Try

            Else

                ' Default mode when neither marker file exists.
                dis = New clsThreadDisplay
                dis.DisplayStartProc()

            End If

            ' 入力処理
            InputMain = New clsV7InputProcMain(info)
            ' False signals a data problem, and InputMain.ErrMsg carries the details;
            ' IT2InOutException goes to the first Catch below.
            If InputMain.DataInputFile(DataID, InputType, Me.txtInFile.Text) = False Then
                'クリアする
                Try
                    ' The display is torn down before the message box so that it does not sit over
                    ' the message; the three-way branch mirrors the choice made earlier.
                    If NoDispFlg = False Then

                    ElseIf NewDispFlg = False Then
                        '入力処理の判定用ファイルの削除
                        System.IO.File.Delete(info.DIR_WK & RunInOut)
                    Else

                        dis.DisplayEndProc()
                        ' Clearing dis here stops the Finally block from calling DisplayEndProc a
                        ' second time.
                        dis = Nothing

                    End If

                Catch ex As Exception

                End Try

                ' Brings the form back to the front after the progress display closes.
                Me.Activate()
                MsgBox("データに不備があるため、入力処理は中止しました" & vbCrLf & vbCrLf & InputMain.ErrMsg, MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            'クリアする
            Try
                If NoDispFlg = False Then

                ElseIf NewDispFlg = False Then
                    '入力処理の判定用ファイルの削除
                    System.IO.File.Delete(info.DIR_WK & RunInOut)
                Else

                    If IsNothing(dis) = False Then
                        dis.DisplayEndProc()
                    End If

                    dis = Nothing

                End If

            Catch ex As Exception

            End Try

            ' DoEvents lets pending window messages, such as those from closing the display, be
            ' processed before the result message appears.
            System.Windows.Forms.Application.DoEvents()

            Me.Activate()
            ' An exception thrown inside ShowEndMessage lands in the general Catch, so the user
            ' sees an error and False is returned even though DataInputFile has already finished.
            ShowEndMessage()

            Return True

        Catch tee As IT2InOutException
            ' Only the exception message is shown here, whereas the general Catch also shows the
            ' stack trace.
            Try

                If NoDispFlg = False Then

                ElseIf NewDispFlg = False Then
                    '入力処理の判定用ファイルの削除
                    System.IO.File.Delete(info.DIR_WK & RunInOut)
                Else

                    If IsNothing(dis) = False Then
                        dis.DisplayEndProc()
                    End If

                    dis = Nothing

                End If


            Catch ex As Exception

            End Try

            System.Windows.Forms.Application.DoEvents()

            Me.Activate()
            MsgBox(tee.Message, MsgBoxStyle.Exclamation, Me.Text)
            Return False

        Catch ex As Exception
            ' 例外発生

            Try
                If NoDispFlg = False Then

                ElseIf NewDispFlg = False Then
                    '入力処理の判定用ファイルの削除
                    System.IO.File.Delete(info.DIR_WK & RunInOut)
                Else

                    If IsNothing(dis) = False Then
                        dis.DisplayEndProc()
                    End If

                    dis = Nothing

                End If

            Catch ex2 As Exception

            End Try


            System.Windows.Forms.Application.DoEvents()

            Me.Activate()
            MsgBox("ファイル入力処理にてエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Return False

        Finally
            '画面を操作可とする
            Me.Enabled = True

            ' Runs after every return, including the early validation exits. File.Delete does not
            ' throw for a missing file, so deleting the run file a second time is harmless.
            Try
                If NoDispFlg = False Then

                ElseIf NewDispFlg = False Then
                    '入力処理の判定用ファイルの削除
                    System.IO.File.Delete(info.DIR_WK & RunInOut)
                Else

                    If IsNothing(dis) = False Then
                        dis.DisplayEndProc()
                    End If

                    dis = Nothing

                End If

            Catch ex As Exception

            End Try

        End Try

    End Function


    ''' <summary>
    ''' Creates, or truncates, an empty file and closes it at once; only its existence matters, and
    ''' any failure is ignored.
    ''' </summary>
    Private Sub createRunFile(ByVal FilePath As String)
        Try
            Using FS As System.IO.FileStream = System.IO.File.Create(FilePath)
            End Using
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Order matters: scr must exist before the OEM, title and control settings; GnXml must exist
    ''' before getSetFileInfo reads from it. A history entry is logged last, using the final title.
    ''' </summary>
    Public Overridable Sub Display()

        ' 画面初期設定
        Try

            ' 画面制御の初期化
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' With the defaults this resolves to "DISP_frmBaseList.xml" in info.DIR_CHAIN_XML.
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, Me.DISPLAY_ID & ".xml"))

            ' When the OEM flag equals 1, the icon, background and panel are adjusted, and the
            ' toolbar switches to oemImageList, using image 0 for its button.
            If info.SYSTEM_OEM_FLG = 1 Then
                '1：OEM用項目設定
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If


            ' タイトルの設定
            Me.Text = scr.getMyTitle()

            '共通関数で設定する項目をここに列挙する
            '*****************************************************************
            scr.setSimpleObjectProperty(RdoCsv)
            scr.setSimpleObjectProperty(RdoFix)
            scr.setSimpleObjectProperty(RdoXml)
            scr.setSimpleObjectProperty(grpForm)

            scr.setSimpleObjectProperty(lblPath)


            ' XMLファイル操作クラスの初期化
            InOut = New clsInputProc(info.DBECTL, info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML)

            ' 設定ファイルパスの初期化
            GnXml = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, GnSetFile))
            ' 設定ファイルの存在チェックは行わない
            GnXml.initWriteXml()

            ' 設定ファイルから各 設定項目の初期表示
            getSetFileInfo()

            ' 当機能の実行を履歴追加
            info.setProcHistory(Me.Text, Me.Text & "画面開始", 0)

        Catch ex As Exception
            ' Fields assigned after the failing step stay Nothing, so a later InputProc or close
            ' can fail when it reaches them.
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

#Region "画面制御関数"
    ''' <summary>
    ''' The stored type is matched without regard to case: "fix" selects RdoFix, while an empty
    ''' value or an unknown one such as "TSV" selects RdoCsv. The stored path is shown only when a
    ''' type is stored; any error is swallowed and the controls keep their values.
    ''' </summary>
    Public Overridable Sub getSetFileInfo()
        Try

            'ファイル形式
            Dim BfType As String
            '防止されたデータIDが設定されてしまっているかどうかがわからない
            BfType = GnXml.getValue(info.USER_CODE, DataID, c_IN_TYPE)
            If BfType = String.Empty Then
                RdoCsv.Checked = True
            ElseIf BfType.ToUpper = "CSV" Then
                RdoCsv.Checked = True
            ElseIf BfType.ToUpper = "FIX" Then
                RdoFix.Checked = True
            Else
                RdoCsv.Checked = True
            End If

            '入力ファイルパス
            Dim BfFile As String
            '防止されたデータIDが設定されてしまっているかどうかがわからない
            BfFile = GnXml.getValue(info.USER_CODE, DataID, c_IN_FILE)
            If BfType = String.Empty Then
                txtInFile.Text = ""
            Else
                txtInFile.Text = BfFile
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Any state other than fixed-length, including the XML button, is saved as "CSV"; xmlFileMake
    ''' then writes both values to the file, and errors are ignored.
    ''' </summary>
    Public Overridable Sub setSetFileInfo()
        Try

            'データ種別
            If RdoCsv.Checked = True Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_IN_TYPE, "CSV")
            ElseIf RdoFix.Checked = True Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_IN_TYPE, "FIX")
            Else
                GnXml.setEditValue(info.USER_CODE, DataID, c_IN_TYPE, "CSV")
            End If

            '入力ファイルパス
            GnXml.setEditValue(info.USER_CODE, DataID, c_IN_FILE, Me.txtInFile.Text)

            ' 設定内容を更新
            GnXml.xmlFileMake()

        Catch ex As Exception

        End Try
    End Sub
#End Region

    '閉じるボタン  
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dialog opens with the current path preselected; the ShowDialog result is not checked, so
    ''' the text box takes FileName whenever it is non-empty.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If Me.txtInFile.Text <> "" Then
            OpenFileDialog1.FileName = Me.txtInFile.Text
        End If

        OpenFileDialog1.ShowDialog()
        If Not OpenFileDialog1.FileName = "" Then
            txtInFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Settings are saved before the closing history entry is written; the entry uses the current
    ''' title.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        '設定ファイルへ書き込み
        If DataOutFlg = True Then
            setSetFileInfo()
        End If
        info.setProcHistory(Me.Text, Me.Text & "画面終了", 0)
    End Sub

#Region "入力処理関連"
    ' 終了メッセージ表示
    Protected Overridable Sub ShowEndMessage()
        Try

            ' The counters are read from InputMain after DataInputFile; the Catch rethrows, so any
            ' failure here is reported by the caller.
            Dim Msg As String = "ファイル入力が完了しました" & vbCrLf & vbCrLf
            Msg &= "新規件数(伝票) ： " & Me.InputMain.insertParentCount & " 件" & vbCrLf
            Msg &= "新規件数(明細) ： " & Me.InputMain.insertChildCount & " 件" & vbCrLf
            Msg &= "更新件数(伝票) ： " & Me.InputMain.updateParentCount & " 件" & vbCrLf
            Msg &= "更新件数(明細) ： " & Me.InputMain.updateChildCount & " 件" & vbCrLf
            Msg &= "エラー明細件数  ： " & Me.InputMain.errChildCount & " 件" & vbCrLf
            Msg &= "入力件数 　　　  ： " & Me.InputMain.insertCSVCount & " 件" & vbCrLf
            MsgBox(Msg, MsgBoxStyle.Information, Me.Text)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    '入力処理待機フォームの表示
    Public Wait As clsThreadDisplay
    ''' <summary>
    ''' Wait is separate from the display that InputProc manages; calling closeWaitDisplay without
    ''' ShowWaitDisplay hits a Nothing reference, and the Catch swallows that.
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

            Wait.DisplayEndProc()
            Wait = Nothing

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' 自動採番設定確認
    ''' </summary>
    ''' <returns>
    ''' True:自動採番処理に不備なし
    ''' False:自動採番処理に不備がある
    ''' </returns>
    ''' <remarks>伝票番号を自動発番設定の場合の処理</remarks>
    Private Function AutoNumberSetting() As Boolean

        ' Without automatic numbering in the input definition, no query runs and the result is
        ' True. Otherwise every user code is checked without stopping early, so ErrList collects
        ' all missing codes: for codes A, B and C with B missing, ErrList holds B and the result
        ' is False.
        Try

            Dim userCodeAry As New ArrayList
            Dim zeroMaster As Boolean = False
            ' Cleared on each call so repeated runs do not accumulate codes from earlier attempts.
            ErrList.Clear()

            ' 入力ファイルに自動採番指定があるか
            If ExistAutoNumberSettingOnInputFile() = True Then
                '*******************************************************
                ' ファイル入力定義XMLよりデータベースへの入力存在
                ' 自動採番指定時
                '*******************************************************
                ' 利用者マスタよりユーザコード取得
                Call getUserCodeArray(userCodeAry)

                For i As Integer = 0 To userCodeAry.Count - 1
                    If ExistAutoNumberMasterData(CStr(userCodeAry(i))) = False Then
                        ' マスタに情報がない場合
                        zeroMaster = True
                    End If
                Next
            End If

            If zeroMaster = True Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            MsgBox("自動採番設定確認に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 自動採番指定確認処理
    ''' </summary>
    ''' <returns>
    ''' True：自動採番指定済み
    ''' False：自動採番指定がない
    ''' </returns>
    ''' <remarks>自動採番指定が行われているかを調べる</remarks>
    Private Function ExistAutoNumberSettingOnInputFile() As Boolean
        ' Looks up the input/output definition for DataID, resolves its data definition file under
        ' info.DIR_CHAIN_XML, loads it, and reports whether getAutoNumberUse is set; exceptions go
        ' up to AutoNumberSetting, which shows them.
        Try
            Dim inXml As clsInputXml
            Dim defXml As New clsInOutXml
            Dim defDr As DataRow = Nothing
            defXml.initReadXml(info.DIR_CHAIN_XML)
            defXml.getInOutDefineDr(defDr, Me.DataID, 1, 1)
            Dim defFileName As String = defXml.getDataDefFile(defDr)
            defFileName = System.IO.Path.Combine(info.DIR_CHAIN_XML, defFileName)
            inXml = New clsInputXml(defFileName)
            inXml.initInputXml()
            If inXml.getAutoNumberUse = True Then
                Return True
            End If

            inXml = Nothing

            Return False

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Filled by ExistAutoNumberMasterData and read by InputProc to list the user codes that lack
    ''' master rows.
    ''' </summary>
    Private ErrList As New ArrayList()
    ''' <summary>
    ''' 自動採番マスタデータ存在確認処理
    ''' </summary>
    ''' <param name="userCD">[IN]利用者コード</param>
    ''' <returns>
    ''' True：マスタデータ存在する（ＯＫ）
    ''' False：マスタデータがない（未設定）
    ''' </returns>
    ''' <remarks>自動採番マスタにマスタデータ存在確認行う</remarks>
    Private Function ExistAutoNumberMasterData(ByVal userCD As String) As Boolean

        ' The master engine is started on demand. The query has the shape SELECT COUNT(*) AS CNT
        ' FROM table WHERE chainColumn = 'C1' AND userColumn = 'U1'.
        Dim ds As New DataSet()
        Try
            Dim engine As ZenmeRa.clsBaseEngine
            Dim selectStr As String = String.Empty  ' Select文保管用
            Dim sWhere As String = String.Empty     ' Where文保管用
            Dim BANG_MST As String = scr.getExtraValue(ex_DB_AUTONUM_TABLE_NAME)    ' テーブル名

            With info.DBECTL
                engine = .getEngine(scr.getExtraValue(ex_DB_ENGINE_MASTER))
            End With
            If Not engine.engineStatus() Then
                If Not engine.engineStart(True) Then
                    Throw New System.Exception("自動採番情報取得：" & vbCrLf & engine.ERR_MSG)
                End If
            End If

            ' 自動採番マスタ抽出条件
            sWhere = sWhere & " WHERE " & engine.getChainCodeDBColumn(BANG_MST) & " = '" & Replace(info.CHAIN_CODE, "'", "''") & "'"    ' チェーンコード
            ' Single quotes are doubled to keep the literal intact: the code A'B becomes 'A''B'.
            sWhere = sWhere & " AND " & engine.getUserCodeDBColumn(BANG_MST) & " = '" & Replace(userCD, "'", "''") & "'"    ' ユーザコード

            ' データベース検索用SELECT文
            selectStr = "SELECT COUNT(*) AS CNT FROM " & BANG_MST & sWhere

            If engine.getDataDataSet(ds, BANG_MST, selectStr) = False Then
                Throw New System.Exception("自動採番情報取得：" & vbCrLf & engine.ERR_MSG)
            End If

            ' CNT is read from the first row; 0 records the user code in ErrList and returns
            ' False, while any positive count returns True.
            If Integer.Parse(CStr(ds.Tables(0).Rows(0)("CNT"))) = 0 Then
                ' 少なくとも設定値がない場合
                ErrList.Add(userCD)
                Return False
            End If
            Return True

        Catch ex As Exception
            Throw ex
        Finally
            ' The DataSet is disposed on every path, including thrown exceptions.
            If Not ds Is Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' 利用者マスタからユーザコード取得
    ''' </summary>
    ''' <param name="userCodeAry">[OUT]抽出データを格納したArrayList</param>
    ''' <returns>
    ''' True：抽出成功
    ''' False：抽出失敗
    ''' Exceptionが発生した場合は、不正動作のため処理を中断する
    ''' </returns>
    ''' <remarks></remarks>
    Private Function getUserCodeArray(ByRef userCodeAry As ArrayList) As Boolean

        ' Collects the distinct user codes for the chain through GROUP BY and appends them to the
        ' caller's list without clearing it; it returns True or throws, never False.
        Dim ds As New DataSet()
        Try
            Dim engine As ZenmeRa.clsBaseEngine
            Dim selectStr As String = String.Empty  ' Select文保管用
            Dim sWhere As String = String.Empty     ' Where文保管用
            Dim sGroupBy As String = String.Empty   ' GroupBy文保管用
            Dim SELR_MST As String = scr.getExtraValue(ex_DB_SELLER_TABLE_NAME)    ' テーブル名
            Dim colUserCode As String = String.Empty    ' ユーザコードを格納する列名

            With info.DBECTL
                engine = .getEngine(scr.getExtraValue(ex_DB_ENGINE_MASTER))
            End With
            If Not engine.engineStatus() Then
                If Not engine.engineStart(True) Then
                    Throw New System.Exception("自動採番情報取得：" & vbCrLf & engine.ERR_MSG)
                End If
            End If

            colUserCode = engine.getUserCodeDBColumn(SELR_MST)

            ' 利用者マスタ抽出条件
            sWhere = sWhere & " WHERE " & engine.getChainCodeDBColumn(SELR_MST) & " = '" & Replace(info.CHAIN_CODE, "'", "''") & "'"

            ' 利用者マスタグループ化条件
            sGroupBy = sGroupBy & " GROUP BY " & colUserCode


            ' データベース検索用SELECT文
            selectStr = "SELECT " & colUserCode & " FROM " & SELR_MST & sWhere & sGroupBy

            If engine.getDataDataSet(ds, SELR_MST, selectStr) = False Then
                Throw New System.Exception("自動採番情報取得：" & vbCrLf & engine.ERR_MSG)
            End If

            Dim dr As DataRow
            For Each dr In ds.Tables(0).Rows
                ' Values are added as stored objects; AutoNumberSetting converts each with CStr.
                userCodeAry.Add(dr(engine.getUserCodeDBColumn(SELR_MST)))
            Next

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            If Not ds Is Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try

    End Function

#End Region

    ' キープレビュー
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
                                               ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is off while a key is handled, and Finally restores it.
            Me.KeyPreview = False

            ' keyData includes modifier flags, so only an unmodified function key matches;
            ' Shift+F1, for example, falls through to Case Else.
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
            ' After this message the function ends without a Return, so it yields False and the
            ' key counts as unhandled.
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try

    End Function
    ' 各キー押下時の処理
    Public Overridable Sub KEY_F1_Press()

    End Sub

    ''' <summary>
    ''' Like F1, the F2 to F11 hooks do nothing here; a derived form overrides the ones it needs.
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
    ''' Closing goes through OnClosing, so settings are saved if an import was attempted.
    ''' </summary>
    Public Overridable Sub KEY_F12_Press()
        ' 閉じる
        Me.Close()

    End Sub


End Class
