' Provides a base form that imports a CSV or fixed-length data file. Display builds the screen and
' restores the last-used file type and path from a per-user XML settings file. InputProc checks
' the chosen file and passes it to clsInputProcMain.DataInputFile. OnClosing writes the settings
' back once an import has been attempted. During the import, flag files in the XML directory
' decide which of three progress modes is used. Display must run before the settings methods,
' because it creates GnXml.
Imports System.IO

Public Class frmInputBase

    Public info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' DataID is the key under which settings are stored for each user, and it is also the data
    ''' kind passed to DataInputFile; derived forms can replace the default "ORD".
    ''' </summary>
    Public DataID As String = "ORD"
    Public InputMain As clsInputProcMain
    Public InOut As clsInputProc

    Public scr As GarleDex.clsScreenCtl
    ''' <summary>
    ''' The screen definition is read from DISPLAY_ID plus ".xml" in the chain XML directory, so
    ''' "DISP_frmBaseList" loads DISP_frmBaseList.xml.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseList"
    Public DISPLAY_NAME As String = "frmBaseList"

    '設定ファイル自動保存機能
    Public GnXml As WeldeVio.clsGeneralXml
    Public GnSetFile As String = "GN_DATA_INPUT_DISPSET.xml"
    ''' <summary>
    ''' InputProc sets this from the radio buttons: 1 for CSV and 2 for fixed-length. If neither
    ''' button is checked, it keeps its previous value.
    ''' </summary>
    Public InputType As Integer
    Public Const c_IN_TYPE As String = "IN_TYPE"
    Public Const c_IN_FILE As String = "IN_FILE"
    ''' <summary>
    ''' InputProc sets this before any validation, so OnClosing saves the settings after any
    ''' attempt, even one rejected as an empty or missing path.
    ''' </summary>
    Public DataOutFlg As Boolean = False
    Private Const NonDisplayFile As String = "NonDisplay.xml" '旧画面設定作成フラグ
    Private Const NewDisplayFile As String = "\NewDisplay.xml" '新画面設定作成フラグ
    Private Const RunInOut As String = "\RunInOut" 'ファイル入力実行管理フラグ
    Private Const NewDispExe As String = "\IT2newDisp.exe" '新画面履歴作成EXE

    Public Wait As clsThreadDisplay
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Keeps the shared info object, which supplies database control, codes and directories to
    ''' every later call. The parameterless constructor leaves info unset, and Display, InputProc
    ''' and OnClosing all read it.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = paraInfo

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Returns True on success, and also when XML is selected (after a warning). Returns False on
    ''' each validation failure, data error or exception. Every exit path shows its own message box
    ''' first.
    ''' </summary>
    Public Overridable Function InputProc() As Boolean


        Dim tmpdialog As clsThreadDisplay
        Dim b_PathNonExists As Boolean = True
        Dim b_NewPathNonExists As Boolean = True

        Try

            '読込フラグをONにする
            DataOutFlg = True

            If RdoCsv.Checked = True Then InputType = 1
            If RdoFix.Checked = True Then InputType = 2
            ' XML is rejected before any of the path checks run.
            If RdoXml.Checked = True Then
                MsgBox("ＸＭＬファイルは処理できません", MsgBoxStyle.Exclamation, Me.Text)
                Return True
            End If

            If txtInFile.Text = String.Empty Then
                MsgBox("入力ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' The checks run in this order: empty path, path that is a directory, missing file,
            ' then file locked by another process.
            If Directory.Exists(txtInFile.Text) Then
                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            If System.IO.File.Exists(txtInFile.Text) = False Then
                MsgBox("指定したファイルは存在しません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            Else
                '★排他のファイルオープンテストがNGならすぐ抜ける
                Dim fs As FileStream

                Try
                    ' Opening the file read-write and closing it at once detects a file held open
                    ' elsewhere. Any failure to open is reported as the file being in use.
                    fs = File.Open(txtInFile.Text.Trim, FileMode.Open, FileAccess.ReadWrite)
                    fs.Close()
                Catch ex As Exception
                    MsgBox("指定したファイルは別プロセスで使用中のため処理を行えません" & vbCrLf &
                    "ファイルを閉じてから実行してください", MsgBoxStyle.Exclamation, Me.Text)
                    Return False
                End Try
            End If

            ' Disabling the form blocks a second run while this one is in progress. Finally
            ' re-enables it on every exit, including the early Returns below.
            Me.Enabled = False


            '旧画面非表示フラグ確認
            If File.Exists(info.DIR_XML & NonDisplayFile) Then
                b_PathNonExists = False
            End If

            '新画面起動フラグ確認
            If File.Exists(info.DIR_XML & NewDisplayFile) Then
                b_NewPathNonExists = False
            End If

            ' NonDisplay.xml takes priority over NewDisplay.xml. With it, no progress display is
            ' shown. With only NewDisplay.xml, a RunInOut marker file is created and the exe is
            ' started with argument "1". With neither, a clsThreadDisplay is started.
            If b_PathNonExists = False Then
                '旧画面非表示フラグ有の場合、待機画面表示なし
            ElseIf b_NewPathNonExists = False Then
                ' Failures to create the marker or start the process are swallowed, so the import
                ' still runs.
                Try
                    'ファイル入力中であることを示すフラグファイルを作成する
                    createRunFile(info.DIR_WK & RunInOut)
                    '新画面への履歴作成
                    Process.Start(info.DIR_BIN_NEW & NewDispExe, "1")
                Catch ex1 As Exception

                End Try
            Else
                tmpdialog = New clsThreadDisplay
                tmpdialog.DisplayStartProc()
            End If

            InputMain = New clsInputProcMain(info.DBECTL, info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML, info.HISTORY_OBJECT)

            ' On False, the reason is in InputMain.ErrMsg, which is appended to the message after
            ' the progress display is closed.
            If InputMain.DataInputFile(DataID, InputType, txtInFile.Text) = False Then
                Try

                    '旧画面非表示フラグ有の場合、待機画面表示なし
                    If b_PathNonExists = False Then
                        'do notthing
                        '新画面起動フラグ有の場合、待機画面表示なし
                    ElseIf b_NewPathNonExists = False Then
                        'フラグファイルを削除する
                        File.Delete(info.DIR_WK & RunInOut)
                    Else
                        tmpdialog.DisplayEndProc()
                        tmpdialog = Nothing
                    End If
                Catch ex As Exception

                End Try

                Activate()
                MsgBox("データに不備があるため、入力処理は中止しました" & vbCrLf & vbCrLf & InputMain.ErrMsg, MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' The same cleanup appears again in each Catch and in Finally. Setting tmpdialog to
            ' Nothing, together with the IsNothing checks, keeps DisplayEndProc from running
            ' twice. File.Delete on a marker that is already gone does not throw.
            Try
                '旧画面非表示フラグ有の場合、待機画面表示なし
                If b_PathNonExists = False Then
                    'do notthing
                    '新画面起動フラグ有の場合、待機画面表示なし
                ElseIf b_NewPathNonExists = False Then
                    'フラグファイルを削除する
                    File.Delete(info.DIR_WK & RunInOut)
                Else
                    If Not IsNothing(tmpdialog) Then
                        tmpdialog.DisplayEndProc()
                    End If
                    tmpdialog = Nothing
                End If
            Catch ex As Exception

            End Try


            ' Lets pending window messages run after the progress display closes, so Activate can
            ' bring this form forward before the result box.
            Application.DoEvents()

            Activate()
            ' ShowEndMessage rethrows its errors, which then reach the general Exception handler
            ' below.
            ShowEndMessage()

            Return True

        Catch ex As IT2InOutException
            ' IT2InOutException messages are shown as they are, while other exceptions also show
            ' the stack trace.
            Try
                '旧画面非表示フラグ有の場合、待機画面表示なし
                If b_PathNonExists = False Then
                    'do notthing
                    '新画面起動フラグ有の場合、待機画面表示なし
                ElseIf b_NewPathNonExists = False Then
                    'フラグファイルを削除する
                    File.Delete(info.DIR_WK & RunInOut)
                Else
                    If Not IsNothing(tmpdialog) Then
                        tmpdialog.DisplayEndProc()
                    End If
                    tmpdialog = Nothing
                End If
            Catch ex_1 As Exception

            End Try

            Application.DoEvents()
            Activate()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
            Return False

        Catch ex As Exception
            Try

                '旧画面非表示フラグ有の場合、待機画面表示なし
                If b_PathNonExists = False Then
                    'do notthing
                    '新画面起動フラグ有の場合、待機画面表示なし
                ElseIf b_NewPathNonExists = False Then
                    'フラグファイルを削除する
                    File.Delete(info.DIR_WK & RunInOut)
                Else
                    If Not IsNothing(tmpdialog) Then
                        tmpdialog.DisplayEndProc()
                    End If
                    tmpdialog = Nothing
                End If
            Catch ex_1 As Exception

            End Try

            Application.DoEvents()
            Activate()
            MsgBox("ファイル入力処理にてエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace(), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, Me.Text)
            Return False

        Finally

            Me.Enabled = True
            Try
                '旧画面非表示フラグ有の場合、待機画面表示なし
                If b_PathNonExists = False Then
                    'do notthing
                    '新画面起動フラグ有の場合、待機画面表示なし
                ElseIf b_NewPathNonExists = False Then
                    'フラグファイルを削除する
                    File.Delete(info.DIR_WK & RunInOut)
                Else
                    If Not IsNothing(tmpdialog) Then
                        tmpdialog.DisplayEndProc()
                    End If
                    tmpdialog = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' Creates or truncates an empty marker file and closes it at once; its presence is the only
    ''' signal. Errors are ignored.
    ''' </summary>
    Private Sub createRunFile(ByVal FilePath As String)
        Try
            Using res = File.Create(FilePath)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. scr must exist before the title and control properties are set, and
    ''' GnXml must be created and initialised before getSetFileInfo reads from it. Errors are shown,
    ''' but the form stays open.
    ''' </summary>
    Public Overridable Sub Display()
        Try
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            scr.initScreen(Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            ' A SYSTEM_OEM_FLG of 1 switches the icon, background, panel and toolbar image list to
            ' the OEM set.
            If info.SYSTEM_OEM_FLG = 1 Then
                'OEM対応
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                ToolBar1.ImageList = oemImageList
                ToolBarButton1.ImageIndex = 0
            End If

            'GarleDexに追加.
            Me.Text = scr.getMyTitle
            'RadioButtonの設定変更.
            'RadioButtonをちゃんと使えるようにしてくれれば、この行の一行のみでよい.
            Call scr.setSimpleObjectProperty(Me.RdoCsv)
            Call scr.setSimpleObjectProperty(Me.RdoFix)
            Call scr.setSimpleObjectProperty(Me.RdoXml)

            Call scr.setSimpleObjectProperty(grpForm)
            Call scr.setSimpleObjectProperty(lblPath)

            ' Each Display call builds a fresh clsInputProc, while InputProc builds its own
            ' clsInputProcMain for each run.
            InOut = New clsInputProc(info.DBECTL, info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML)

            '設定ファイルクラス定義
            GnXml = New WeldeVio.clsGeneralXml(Path.Combine(info.DIR_CHAIN_XML, GnSetFile))
            GnXml.initWriteXml()
            '画面設定ファイルから値を取得
            Call getSetFileInfo()
            info.setProcHistory(Me.Text, Me.Text & "画面開始", 0)

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace(), 0 + 16, Me.Text)
        End Try
    End Sub
    ''' <summary>
    ''' 設定ファイルから前回値の取得
    ''' </summary>
    Public Overridable Sub getSetFileInfo()
        Try
            'IN_TYPEの値取得
            Dim wk_sIN_TYPE As String = GnXml.getValue(info.USER_CODE, DataID, c_IN_TYPE)
            If wk_sIN_TYPE = String.Empty Then
                RdoCsv.Checked = True
            Else
                If wk_sIN_TYPE.ToUpper() = "CSV" Then
                    RdoCsv.Checked = True
                ElseIf wk_sIN_TYPE.ToUpper() = "FIX" Then
                    RdoFix.Checked = True
                Else
                    RdoCsv.Checked = True
                End If
            End If
            '名前の値取得
            Dim wk_sIN_FILE As String = GnXml.getValue(info.USER_CODE, DataID, c_IN_FILE)
            If wk_sIN_TYPE = String.Empty Then
                txtInFile.Text = ""
            Else
                txtInFile.Text = wk_sIN_FILE
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' 設定ファイル書込み
    ''' </summary>
    Public Overridable Sub setSetFileInfo()
        Try
            'IN_TYPEの値セット
            If RdoCsv.Checked = True Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_IN_TYPE, "CSV")
            ElseIf RdoFix.Checked = True Then
                GnXml.setEditValue(info.USER_CODE, DataID, c_IN_TYPE, "FIX")
            Else
                GnXml.setEditValue(info.USER_CODE, DataID, c_IN_TYPE, "CSV")
            End If
            '入力ファイルパスの値セット
            GnXml.setEditValue(info.USER_CODE, DataID, c_IN_FILE, txtInFile.Text)

            '設定ファイル書込み
            GnXml.xmlFileMake()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every toolbar button closes the form, whichever one was clicked.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Seeds the dialog with the current path. Cancelling leaves FileName as it was, so the box
        ' keeps its text.
        If txtInFile.Text <> "" Then OpenFileDialog1.FileName = txtInFile.Text
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then
            txtInFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Saves settings only when DataOutFlg is set, then logs the end of the screen in the process
    ''' history. The close is not cancelled here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        '設定ファイル書込み
        If DataOutFlg = True Then
            Call setSetFileInfo()
        End If
        info.setProcHistory(Me.Text, Me.Text & "画面終了", 0)
    End Sub

    Protected Overridable Sub ShowEndMessage()
        Try

            Dim msg As String = "ファイル入力が完了しました" & vbCrLf & vbCrLf

            ' The counts are read from InputMain, so they hold values only after DataInputFile has
            ' returned True in the same run.
            msg = msg & "新規件数(伝票) ： " & InputMain.insertParentCount & " 件" & vbCrLf
            msg = msg & "新規件数(明細) ： " & InputMain.insertChildCount & " 件" & vbCrLf
            msg = msg & "更新件数(伝票) ： " & InputMain.updateParentCount & " 件" & vbCrLf
            msg = msg & "更新件数(明細) ： " & InputMain.updateChildCount & " 件" & vbCrLf
            msg = msg & "エラー明細件数  ： " & InputMain.errChildCount & " 件" & vbCrLf
            msg = msg & "入力件数 　　　  ： " & InputMain.insertCSVCount & " 件" & vbCrLf


            ' ApplicationModal keeps the rest of the application blocked until the summary is
            ' dismissed.
            MsgBox(msg, MsgBoxStyle.Information Or MsgBoxStyle.ApplicationModal, Me.Text)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wait is a separate progress display from the one InputProc uses. Derived forms pair
    ''' ShowWaitDisplay with closeWaitDisplay around their own long work.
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
            ' If ShowWaitDisplay was never called, Wait is Nothing and the resulting exception is
            ' swallowed.
            Wait.DisplayEndProc()
            Wait = Nothing
        Catch ex As Exception

        End Try
    End Sub
End Class
