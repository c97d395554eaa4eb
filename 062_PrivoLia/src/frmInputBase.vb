' Imports a data file for the data set named by DataID, in CSV or fixed-length form, through
' clsInputProcMain, then reports the inserted, updated and error counts. Display must run first:
' it builds the screen control, clsInputProc and the settings XML, and restores the last used
' format and path. InputProc checks the path, disables the form, and shows a wait indicator while
' the import runs. The indicator is either a clsThreadDisplay or an external program tied to a run
' file in the work directory, chosen by marker files in the XML directory. On closing, format and
' path are saved back, but only once an import has been attempted.
Imports WeldeVio

Public Class frmInputBase

#Region " 共通変数定義 "
    ''' <summary>
    ''' Shared environment. Only the second constructor sets it, and Display, InputProc and
    ''' OnClosing all use it, so the parameterless constructor leaves the form unusable for them.
    ''' </summary>
    Public info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Serves as the data kind passed to DataInputFile and as the key under which the last used
    ''' settings are stored in GnXml.
    ''' </summary>
    Public DataID As String = "ORD"
#End Region

#Region " 入出力ファイル内部変数        "
    Public InputMain As clsInputProcMain
    Public InOut As clsInputProc
#End Region

#Region " 画面制御クラス定義 "
    Public scr As GarleDex.clsScreenCtl
    Public DISPLAY_ID As String = "DISP_frmBaseList"
    Public DISPLAY_NAME As String = "frmBaseList"
    Public GnXml As clsGeneralXml
    Public GnSetFile As String = "GN_DATA_INPUT_DISPSET.xml"
    ''' <summary>
    ''' Set to 1 for CSV or 2 for fixed-length, then passed to DataInputFile; if no radio button is
    ''' checked it keeps its earlier value.
    ''' </summary>
    Public InputType As Integer
    Public Const c_IN_TYPE As String = "IN_TYPE"
    Public Const c_IN_FILE As String = "IN_FILE"
#End Region

#Region " フラグ "
    ''' <summary>
    ''' Becomes True as soon as InputProc starts, even if validation then fails, so closing saves
    ''' settings after any attempt.
    ''' </summary>
    Public DataOutFlg As Boolean = False
#End Region

    ''' <summary>
    ''' Marker file names and fragments appended to directory paths taken from info.
    ''' </summary>
    Private Const NonDisplayFile As String = "NonDisplay.xml"
    Private Const NewDisplayFile As String = "\NewDisplay.xml"
    Private Const RunInOut As String = "\RunInOut"
    Private Const NewDispExe As String = "\IT2newDisp.exe"

    ''' <summary>
    ''' Wait indicator used by ShowWaitDisplay and closeWaitDisplay; InputProc declares its own
    ''' local of the same name, so it never touches this field.
    ''' </summary>
    Public Wait As clsThreadDisplay

#Region " Done処理ステータス(Constructor)  "
    Public Sub New()
        MyBase.New()
        'この呼び出しは,Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化処理を追加します
    End Sub

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()
        'この呼び出しは,Windows フォーム デザイナで必要です。
        InitializeComponent()
        info = paraInfo
        'InitializeComponent() 呼び出しの後で初期化処理を追加します
    End Sub
#End Region

#Region "入力処理"
    ''' <summary>
    ''' Returns True after a successful import and also when XML is selected, where it only shows a
    ''' message; every other exit returns False.
    ''' </summary>
    Public Overridable Function InputProc() As Boolean

        ''(1)   入力チェック　未入力
        Dim Wait As clsThreadDisplay
        ' Both flags start True and turn False when their marker file exists. NonDisplay False
        ' means no indicator; otherwise NewDisplay False picks the external program and True picks
        ' the thread display.
        Dim NonDisplay As Boolean = True
        Dim NewDisplay As Boolean = True
        Try
            DataOutFlg = True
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
            If IO.Directory.Exists(txtInFile.Text) Then
                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If
            If IO.File.Exists(txtInFile.Text) = False Then
                MsgBox("指定したファイルは存在しません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If
            'ガイドメニュー判断
            Try
                ' Opening for read-write and closing at once detects a lock held by another
                ' process; any failure is reported as the file being in use.
                IO.File.Open(txtInFile.Text.Trim, IO.FileMode.Open, IO.FileAccess.ReadWrite).Close()
            Catch ex As Exception
                MsgBox("指定したファイルは別プロセスで使用中のため処理を行えません" & vbCrLf & "ファイルを閉じてから実行してください", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End Try
            ' The Finally block re-enables the form on every exit path, including the early
            ' returns inside this Try.
            Me.Enabled = False
            If IO.File.Exists(info.DIR_XML & NonDisplayFile) Then
                NonDisplay = False
            End If
            If IO.File.Exists(info.DIR_XML & NewDisplayFile) Then
                NewDisplay = False
            End If
            If NonDisplay Then
                If NewDisplay = False Then
                    Try
                        ' The empty run file is created before the external program starts, and
                        ' each exit path below deletes it again. The program receives the argument
                        ' "1".
                        createRunFile(info.DIR_WK & RunInOut)
                        Process.Start(info.DIR_BIN_NEW & NewDispExe, "1")
                    Catch ex As Exception
                    End Try
                Else
                    Wait = New clsThreadDisplay
                    Wait.DisplayStartProc()
                End If
            End If
            InputMain = New clsInputProcMain(info.DBECTL, info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML, info.HISTORY_OBJECT)
            ' A False result means the data was rejected; ErrMsg carries the details shown to the
            ' user.
            If InputMain.DataInputFile(DataID, InputType, txtInFile.Text) = False Then
                'ダイアログ消してからの表示
                Try
                    If NonDisplay Then
                        If NewDisplay = False Then
                            IO.File.Delete(info.DIR_WK & RunInOut)
                        Else
                            Wait.DisplayEndProc()
                            Wait = Nothing
                        End If
                    End If
                Catch ex As Exception
                End Try
                Me.Activate()
                MsgBox("データに不備があるため、入力処理は中止しました" & vbCrLf & vbCrLf & InputMain.ErrMsg, MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            'ダイアログ消してからの表示
            Try
                If NonDisplay Then
                    If NewDisplay = False Then
                        IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If IsNothing(Wait) = False Then
                            Wait.DisplayEndProc()
                        End If
                        Wait = Nothing
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Pending window messages are processed after the indicator closes, so the form can be
            ' activated before the result message.
            Application.DoEvents()
            Me.Activate()
            ' Exceptions raised while building the count message are rethrown and land in the
            ' general handler below.
            ShowEndMessage()
            Return True
        Catch IOex As IT2InOutException
            Try
                If NonDisplay Then
                    If NewDisplay = False Then
                        IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If IsNothing(Wait) = False Then
                            Wait.DisplayEndProc()
                        End If
                        Wait = Nothing
                    End If
                End If
            Catch ex As Exception
            End Try
            Application.DoEvents()
            Me.Activate()
            MsgBox(IOex.Message, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        Catch ex As Exception
            Try
                If NonDisplay Then
                    If NewDisplay = False Then
                        IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If IsNothing(Wait) = False Then
                            Wait.DisplayEndProc()
                        End If
                        Wait = Nothing
                    End If
                End If
            Catch tMsg As Exception
            End Try
            Application.DoEvents()
            Me.Activate()
            MsgBox("ファイル入力処理にてエラーが発生しました" & vbCrLf & _
                    ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Return False
        Finally
            Me.Enabled = True
            Try
                If NonDisplay Then
                    If NewDisplay = False Then
                        IO.File.Delete(info.DIR_WK & RunInOut)
                    Else
                        If IsNothing(Wait) = False Then
                            Wait.DisplayEndProc()
                        End If
                        Wait = Nothing
                    End If
                End If
            Catch EX As Exception
            End Try
        End Try
    End Function
#End Region

#Region "create run file"
    ''' <summary>
    ''' Any failure to create the file is swallowed, so the external program is started even without
    ''' its run file.
    ''' </summary>
    Private Sub createRunFile(ByVal FilePath As String)
        Try
            Using fs As System.IO.FileStream = System.IO.File.Create(FilePath)
            End Using

        Catch ex As Exception
        End Try

    End Sub
#End Region
#Region " Show 処理 "

    '---------------------------------------------------------------
    ' Show処理
    '---------------------------------------------------------------
    Public Overridable Sub Display()
        Try
            ' Titles and control properties come from the screen definition XML named by
            ' DISPLAY_ID in the chain XML directory.
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            ' When the OEM flag is 1, the icon, background and toolbar images are replaced with
            ' the OEM set.
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            Me.Text = scr.getMyTitle()

            scr.setSimpleObjectProperty(Me.RdoCsv)
            scr.setSimpleObjectProperty(Me.RdoFix)
            scr.setSimpleObjectProperty(Me.RdoXml)
            scr.setSimpleObjectProperty(Me.grpForm)
            scr.setSimpleObjectProperty(Me.lblPath)

            InOut = New clsInputProc(info.DBECTL, info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML)
            GnXml = New clsGeneralXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, GnSetFile))

            ' The settings XML is prepared before getSetFileInfo reads the previous values from
            ' it.
            GnXml.initWriteXml()
            getSetFileInfo()
            info.setProcHistory(Me.Text, Me.Text & "画面開始", 0)
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf &
                    ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
#End Region

#Region " Get前回設定情報 "
    Public Overridable Sub getSetFileInfo()

        Try
            ' Stored values are compared without regard to case; an empty or unrecognised type,
            ' for example "XML", falls back to CSV.
            Dim InType As String = GnXml.getValue(info.USER_CODE, DataID, c_IN_TYPE)
            If InType = String.Empty Then
                Me.RdoCsv.Checked = True
            Else
                If InType.ToUpper = "CSV" Then
                    Me.RdoCsv.Checked = True
                ElseIf InType.ToUpper = "FIX" Then
                    Me.RdoFix.Checked = True
                Else
                    Me.RdoCsv.Checked = True
                End If
            End If
            Dim InFile As String = GnXml.getValue(info.USER_CODE, DataID, c_IN_FILE)
            ' The saved path is restored only when a type was stored; with no stored type the path
            ' box is cleared even if a path exists.
            If InType = String.Empty Then
                Me.txtInFile.Text = ""
            Else
                Me.txtInFile.Text = InFile
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Set前回設定情報 "
    ''' <summary>
    ''' Any selection other than fixed-length is stored as "CSV", so XML is never saved. xmlFileMake
    ''' writes the edited values to the file.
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
#End Region

#Region "ツールバー"
    ''' <summary>
    ''' Every toolbar button closes the form.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Me.Close()
    End Sub
#End Region

#Region "参照"
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The dialog opens on the current path. After a cancel its FileName still holds that
        ' seeded path, so the text box keeps its value.
        If txtInFile.Text <> "" Then
            OpenFileDialog1.FileName = txtInFile.Text
        End If
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName = "" Then
        Else
            txtInFile.Text = OpenFileDialog1.FileName
        End If
    End Sub
#End Region

#Region "閉じる"
    ''' <summary>
    ''' Saves the format and path only if an import was attempted, then logs the end of the screen
    ''' to the process history.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If Me.DataOutFlg Then
            setSetFileInfo()
        End If
        info.setProcHistory(Me.Text, Me.Text & "画面終了", 0)
    End Sub
#End Region

    ''' <summary>
    ''' The counts are read from the clsInputProcMain instance created in the last InputProc run;
    ''' this is called only after DataInputFile succeeds.
    ''' </summary>
    Protected Overridable Sub ShowEndMessage()
        Try
            MsgBox("ファイル入力が完了しました" + vbCrLf + vbCrLf + _
                                    "新規件数(伝票) ： " & InputMain.insertParentCount & " 件" & vbCrLf + _
                                    "新規件数(明細) ： " & InputMain.insertChildCount & " 件" & vbCrLf + _
                                    "更新件数(伝票) ： " & InputMain.updateParentCount & " 件" & vbCrLf + _
                                    "更新件数(明細) ： " & InputMain.updateChildCount & " 件" & vbCrLf + _
                                    "エラー明細件数  ： " & InputMain.errChildCount & " 件" & vbCrLf + _
                                    "入力件数 　　　  ： " & InputMain.insertCSVCount & " 件" & vbCrLf _
                                    , MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Starts a thread display held in the form's Wait field, apart from the one InputProc manages;
    ''' any error is swallowed.
    ''' </summary>
    Public Sub ShowWaitDisplay()
        Try
            Wait = New clsThreadDisplay
            Wait.DisplayStartProc()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' If no indicator was started, the resulting error is swallowed and nothing happens.
    ''' </summary>
    Public Sub closeWaitDisplay()
        Try
            Wait.DisplayEndProc()
            Wait = Nothing
        Catch ex As Exception
        End Try

    End Sub
End Class
