' Hosts a settings window with three panels chosen from a toolbar: scheduler startup with general
' settings, the automatic backup mode, and database maintenance. The constructor's two integers
' pick the starting panel and whether the other toolbar buttons stay usable. OnLoad and each
' toolbar click then fill the shown panel from disk, through ReadEnvironFile for the first and
' third panels and ScreenSetting for the second. Saving copies or removes a Startup-folder
' shortcut and writes the general XML through clsGeneralXml, or writes the backup mode into
' Backuptool.xml, creating that file first when it is missing. Optimization gathers the Access
' database files, backs each one up, then compacts and swaps them while the shared engines are
' stopped and the history database is closed.
Imports Microsoft.Win32
Imports System.IO
Imports System.Xml
Imports WeldeVio
Imports IT2ShareInfo
Imports IT2logger
Imports System.Data.OleDb

Public Class FrmV7SetupCommon
    Inherits System.Windows.Forms.Form

#Region "変数宣言"
    'Share
    Private Info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Created in OnLoad from the shared DB control, chain code and user code, then initialised
    ''' from the DISP_FrmV7SetupCommon screen definition in the chain XML folder.
    ''' </summary>
    Private scr As GarleDex.clsScreenCtl
    ''' <summary>
    ''' Holds the GN_SetupCommon document in the chain XML folder. ReadEnvironFile calls its
    ''' initWriteXml and Button1_Click calls its xmlFileMake; it stays Nothing until OnLoad has run.
    ''' </summary>
    Private gnrl As WeldeVio.clsGeneralXml
    Private log As clsLogger
    Private Const DISPLAY_ID As String = "DISP_FrmV7SetupCommon"
    Private Const GN_XMLID As String = "GN_SetupCommon"
    Private Const DISPLAY_NAME As String = "FrmV7SetupCommon"
    ''' <summary>
    ''' Starting panel from the constructor: 1, 2 or 3 selects Panel01, Panel02 or Panel03. Any
    ''' other value leaves the designer's panel visibility as it is and pushes no button.
    ''' </summary>
    Private j As Integer
    ''' <summary>
    ''' Mode from the constructor. With 0, all three toolbar buttons stay enabled. With 1, the two
    ''' buttons not matching j are disabled, so the user stays on the starting panel. Any other
    ''' value skips panel selection entirely.
    ''' </summary>
    Private part As Integer
    ''' <summary>
    ''' Per-click flags that mark which panel to show. They are recomputed at the start of every
    ''' MenuList click, and exactly one ends up True whenever intButPush holds 0 to 2.
    ''' </summary>
    Private booBut0Push As Boolean = False
    Private booBut1Push As Boolean = False
    Private booBut2Push As Boolean = False
    ''' <summary>
    ''' Index, 0 to 2, of the toolbar button whose panel is showing. The next click uses it to undo
    ''' that button's pushed state, and falls back to it when no button stays pushed.
    ''' </summary>
    Private intButPush As Integer
    ''' <summary>
    ''' Appended directly to DIR_BIN_NEW, so the leading backslash supplies the path separator.
    ''' </summary>
    Private Const c_SelsaLia As String = "\SelsaLia.exe"
    ''' <summary>
    ''' Mirrors whether the scheduler shortcut exists in the user's Startup folder.
    ''' getSchedulerStartUp sets it and ReadEnvironFile reads it.
    ''' </summary>
    Private blnAutoSchedule As Boolean = False
    ''' <summary>
    ''' The same shortcut name serves as the source file in DIR_WK and as the target in the Startup
    ''' folder.
    ''' </summary>
    Private Const c_SELSALIA_S As String = "SelsaLia.lnk"

    'Auto Backup Setting
    Private BK_MODE As Integer
    ''' <summary>
    ''' The save and load handlers append this to DIR_XML with no separator, while CreateXMLFile
    ''' joins the two with DirSep.
    ''' </summary>
    Private Const BACKUP_XML As String = "Backuptool.xml"
    ''' <summary>
    ''' Element holding the backup mode 0, 1 or 2; when read as a DataSet it is a column of the
    ''' Setting table.
    ''' </summary>
    Private Const USE_KEY As String = "Used"
    Private Const SETTING_TABLE As String = "Setting"

    'XML file variable for creating new the backup settings's xml file
    Private CONF_DIR_PATH As String
    ''' <summary>
    ''' Written only when CreateXMLFile builds a new file, with the relative path wk\backupAt as its
    ''' value.
    ''' </summary>
    Private Const DIR_KEY As String = "WkDir"
    ''' <summary>
    ''' The platform separator Char, stored as a String through implicit conversion so it can be
    ''' concatenated.
    ''' </summary>
    Private DirSep As String = System.IO.Path.DirectorySeparatorChar

#End Region

    ''' <summary>
    ''' prmInfo is kept as the shared session state. i is stored as j and a as part, and OnLoad
    ''' reads both, so no panel work happens until the form is shown.
    ''' </summary>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo, ByVal i As Integer, ByVal a As Integer)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'Any initialization is after the InitializeComponent() call.
        Info = prmInfo
        log = New clsLogger
        j = i
        part = a
    End Sub

    ''' <summary>
    ''' Builds the screen and general-XML helpers, then applies j and part. Any failure shows the
    ''' error with its stack, logs history status 9 and disposes the form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try

            MyBase.OnLoad(e)

            'Create Screen Part
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            gnrl = New clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, GN_XMLID & clsGeneralXml.XML_EXT))
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))


            If part = 0 Then

                ' Panel 1 loads the scheduler state and panel 2 loads the backup mode through
                ' ScreenSetting. On this path panel 3 loads nothing, while the toolbar path calls
                ' ReadEnvironFile for it.
                If j = 1 Then
                    Panel01.Visible = True
                    Panel02.Visible = False
                    Panel03.Visible = False

                    MenuList.Buttons(0).Pushed = True
                    intButPush = 0

                    Me.ReadEnvironFile()
                End If


                If j = 2 Then
                    Panel01.Visible = False
                    Panel02.Visible = True
                    Panel03.Visible = False

                    MenuList.Buttons(1).Pushed = True
                    intButPush = 1
                    Me.ScreenSetting()
                End If


                If j = 3 Then
                    Panel01.Visible = False
                    Panel02.Visible = False
                    Panel03.Visible = True

                    MenuList.Buttons(2).Pushed = True
                    intButPush = 2
                End If
            ElseIf part = 1 Then

                ' Same mapping as part 0, except that the other two buttons are disabled so the
                ' toolbar cannot switch panels.
                If j = 1 Then
                    Panel01.Visible = True
                    Panel02.Visible = False
                    Panel03.Visible = False

                    MenuList.Buttons(0).Pushed = True
                    MenuList.Buttons(1).Enabled = False
                    MenuList.Buttons(2).Enabled = False
                    intButPush = 0

                    Me.ReadEnvironFile()

                End If


                If j = 2 Then
                    Panel01.Visible = False
                    Panel02.Visible = True
                    Panel03.Visible = False

                    MenuList.Buttons(1).Pushed = True
                    MenuList.Buttons(0).Enabled = False
                    MenuList.Buttons(2).Enabled = False
                    intButPush = 1
                    Me.ScreenSetting()
                End If


                If j = 3 Then
                    Panel01.Visible = False
                    Panel02.Visible = False
                    Panel03.Visible = True

                    MenuList.Buttons(2).Pushed = True

                    MenuList.Buttons(0).Enabled = False
                    MenuList.Buttons(1).Enabled = False
                    intButPush = 2

                End If
            End If

            '********************* processing History start 処理履歴開始*************************
            Info.setProcHistory("quateRen/AE共通設定", "画面開始", 0)
            '********************* processing History end 処理履歴終了***************************

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Info.setProcHistory("quateRen/AE共通設定", "画面作成エラー", 9)
            ' Disposing here tears the form down instead of leaving a half-built screen.
            MyBase.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Works out the clicked button from pushed states. The current button is unpushed first, and
    ''' any button still pushed is the new choice. Example: panel 1 is showing (intButPush 0) and
    ''' the user clicks button 3, which is now pushed; clearing button 1 leaves button 3 as the only
    ''' pushed one, so Panel03 is shown.
    ''' </summary>
    Private Sub MenuList_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles MenuList.ButtonClick
        Try
            'back to the original screen
            booBut0Push = False
            booBut1Push = False
            booBut2Push = False

            ' After this, the only button that can still be pushed is one the user just clicked,
            ' provided it differs from the current one.
            If intButPush = 0 Then
                MenuList.Buttons(0).Pushed = False
            ElseIf intButPush = 1 Then
                MenuList.Buttons(1).Pushed = False
            ElseIf intButPush = 2 Then
                MenuList.Buttons(2).Pushed = False
            End If

            If MenuList.Buttons(0).Pushed = True Then

                booBut0Push = True
            ElseIf MenuList.Buttons(1).Pushed = True Then

                booBut1Push = True
            ElseIf MenuList.Buttons(2).Pushed = True Then

                booBut2Push = True
            ElseIf intButPush = 0 Then
                booBut0Push = True
            ElseIf intButPush = 1 Then
                booBut1Push = True
            ElseIf intButPush = 2 Then
                booBut2Push = True

            End If

            If booBut0Push = True Then
                Panel01.Visible = True
                Panel02.Visible = False
                Panel03.Visible = False

                MenuList.Buttons(0).Pushed = True
                MenuList.Buttons(1).Pushed = False
                MenuList.Buttons(2).Pushed = False
                intButPush = 0


                Me.ReadEnvironFile()
            End If

            If booBut1Push = True Then
                Panel01.Visible = False
                Panel02.Visible = True
                Panel03.Visible = False

                MenuList.Buttons(0).Pushed = False
                MenuList.Buttons(1).Pushed = True
                MenuList.Buttons(2).Pushed = False
                intButPush = 1
                Me.ScreenSetting()
            End If

            If booBut2Push = True Then
                Panel01.Visible = False
                Panel02.Visible = False
                Panel03.Visible = True
                ' The maintenance panel also rereads the general settings and resets the progress
                ' bar left over from an earlier optimization run.
                Me.ReadEnvironFile()

                MenuList.Buttons(0).Pushed = False
                MenuList.Buttons(1).Pushed = False
                MenuList.Buttons(2).Pushed = True
                intButPush = 2
                ctlProgressBar.Value = 0

            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Logs the close with status 0 in the processing history; e is left unchanged, so the close is
    ''' not cancelled here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        '********************* processing History start 処理履歴開始*************************
        Info.setProcHistory("quateRen/AE共通設定", "画面終了", 0)
        '********************* processing History end 処理履歴終了***************************

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Disposes the form once it has closed, releasing its controls and components.
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Any button on ctlToolBar closes the form; the handler does not check which button was
    ''' clicked.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Returning True swallows F4 and F10, so they reach neither the base handling nor the
    ''' controls. F12 closes the form, and all other keys go to the base class. KeyPreview is
    ''' switched off for the call and restored in Finally on every path.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            Me.KeyPreview = False
            Select Case keyData
                Case Keys.F4
                    Return True
                Case Keys.F10
                    Return True
                Case Keys.F12
                    Me.Close()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function
    ''' <summary>
    ''' Applies the scheduler choice first, then saves the general XML. A failed shortcut update is
    ''' reported but does not stop the XML save. A failed XML save shows gnrl.ERR_MSG and skips the
    ''' completion message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            If Not SetStartUp(Me.rdbScheduleYes.Checked = True) Then
                MsgBox("設定内容の保存に失敗しました", MsgBoxStyle.Exclamation, Me.Text)
            End If
            If Not gnrl.xmlFileMake() Then
                MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            MsgBox("保存が終了しました", MsgBoxStyle.Information, Me.Text)

        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました" & vbCrLf & ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub btnSchedule_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSchedule.Click
        Try
            ' Launches the scheduler executable without waiting for it. A missing file raises an
            ' exception, which the message box below shows.
            Process.Start(Info.DIR_BIN_NEW & c_SelsaLia)
        Catch ex As Exception
            MsgBox("スケジューラの起動に失敗しました" + vbCrLf + ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub btnAutoBackupSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoBackupSave.Click
        Try
            Info.setProcHistory("quateRen/AE共通設定", "自動バックアップ設定保存開始", 0)
            Dim strXmlPath As String = Info.DIR_XML & BACKUP_XML
            ' Maps the checked radio to BK_MODE 0, 1 or 2. If none is checked, BK_MODE keeps its
            ' last value from ScreenSetting or an earlier save.
            If rdbAutoSetting1.Checked Then
                BK_MODE = 0
            ElseIf rdbAutoSetting2.Checked Then
                BK_MODE = 1
            ElseIf rdbAutoSetting3.Checked Then
                BK_MODE = 2
            End If

            ' writeXML only updates an element that already exists and returns False otherwise, so
            ' a missing file is first created with Used set to 0.
            If Not System.IO.File.Exists(strXmlPath) Then
                Call CreateXMLFile()
            End If

            If writeXML(strXmlPath, USE_KEY, BK_MODE.ToString) = False Then
                MsgBox("設定を保存できませんでした" & vbCrLf & _
                      "設定ファイルが削除または書き換えられた恐れがあります", MsgBoxStyle.Exclamation, Me.Text)
                Info.setProcHistory("quateRen/AE共通設定", "自動バックアップ設定保存異常終了", 0)
                Exit Sub
            End If
            Info.setProcHistory("quateRen/AE共通設定", "自動バックアップ設定保存終了", 0)
            MsgBox("自動バックアップ設定を保存しました", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            Info.setProcHistory("quateRen/AE共通設定", "自動バックアップ設定保存異常終了", 0)
            ' Exceptions, including the already formatted one CreateXMLFile throws, are shown with
            ' header, message and stack through ShowErrMsg.
            MsgBox(ShowErrMsg("自動バックアップ設定保存処理に失敗しました", ex.Message.ToString, ex.StackTrace.ToString), MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'start retrieve backup tool screen
        Try
            Info.setProcHistory("退避/復元", "画面開始", 0)
            Dim objProcess As Process

            ' The tool is in bin2, a sibling of the folder holding this assembly, and is started
            ' with the argument 7.
            objProcess = Process.Start(System.IO.Path.Combine(getMyPath, "..\bin2\BackupTool.exe"), CStr(7))

            ' WaitForExit blocks the UI thread, so this form does not respond until the backup
            ' tool closes, and only then is the end entry logged.
            objProcess.WaitForExit()
            Info.setProcHistory("退避/復元", "画面終了", 0)
        Catch ex As Exception
            MsgBox("退避/復元画面の表示に失敗しました", MsgBoxStyle.Critical, Me.Text)
            Info.setProcHistory("退避/復元", "画面表示エラー", 9)
        End Try
    End Sub

    Private Function getMyPath() As String
        Try
            ' Returns the folder of the assembly that called this method, which is the one holding
            ' this form. Any exception is rethrown to Button2_Click's handler.
            Return IO.Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly.Location).FullName
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Private Sub btnOptimization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptimization.Click
        'start database optimization
        Try
            ' The bar's maximum is 150. CompactMDB adds 5 at the start, MDBBackup adds 5 per file,
            ' and each compacted file adds 30 in three steps of 10. Two files reach 5+10+60=75.
            ' Increment stops at Maximum, so five or more files fill the bar early.
            ctlProgressBar.Maximum = 150
            If MsgBox("データ量により、最適化に時間がかかる恐れがあります" & vbCrLf & "最適化前にはデータの退避を行うことをおすすめします" & vbCrLf & "最適化を実行しますか", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            Info.setProcHistory("quateRen/AE共通設定", "最適化処理実行", 0)
            Cursor.Current = Cursors.WaitCursor
            ' Mode 0 is the only mode Get_MDBFile handles.
            Dim strMDB() As String = Get_MDBFile(0)
            If IsNothing(strMDB) OrElse strMDB.Length = 0 Then
                MsgBox("最適化対象のファイルが見つかりません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            If Not CompactMDB(strMDB) Then
                MsgBox("最適化中にエラーが発生しました", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            Cursor.Current = Cursors.Default
            ' Forced to full because the increments rarely total 150; a single file, for example,
            ' reaches only 5+5+30=40.
            ctlProgressBar.Value = 150
            MsgBox("最適化が完了しました", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            MsgBox(ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' Restores the cursor on every exit, including a missing file list or a failed
            ' compaction.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' When initWriteXml fails, returns False and leaves the radios unchanged; otherwise the
    ''' scheduler radios show whether the Startup shortcut exists. The result of getSchedulerStartUp
    ''' is not checked, so if it fails, the previous blnAutoSchedule value is shown.
    ''' </summary>
    Private Function ReadEnvironFile() As Boolean
        Try
            If gnrl.initWriteXml Then
                Call getSchedulerStartUp()
                If blnAutoSchedule Then
                    rdbScheduleYes.Checked = True
                Else
                    rdbScheduleNo.Checked = True
                End If
            Else
                MsgBox("設定ファイルの読込に失敗しました", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox("設定ファイルの読込時にエラーが発生しました" + vbCrLf + ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A missing file selects the first radio (mode 0), and values other than 0 to 2 leave the
    ''' radios as they are. readXML returns an empty string on failure, which CInt cannot convert;
    ''' that exception is rethrown wrapped to the caller's handler.
    ''' </summary>
    Private Function ScreenSetting() As Boolean
        Try
            Dim strXmlPath As String = Info.DIR_XML & BACKUP_XML
            If System.IO.File.Exists(strXmlPath) Then
                BK_MODE = CInt(readXML(strXmlPath, SETTING_TABLE, USE_KEY))
                Select Case BK_MODE
                    Case 0 : rdbAutoSetting1.Checked = True
                    Case 1 : rdbAutoSetting2.Checked = True
                    Case 2 : rdbAutoSetting3.Checked = True
                End Select
                Return True
            Else
                rdbAutoSetting1.Checked = True
                Return True
            End If
        Catch ex As Exception
            Throw New Exception("画面設定エラー : ScreenSetting" & vbCrLf & ex.Message.ToString)
        End Try
    End Function

    Private Function getSchedulerStartUp() As Boolean
        Try
            ' Only the shortcut's presence is checked; its target is not examined.
            If System.IO.File.Exists(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Startup), c_SELSALIA_S)) = True Then
                blnAutoSchedule = True
            Else
                blnAutoSchedule = False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True copies the shortcut prepared in DIR_WK into the Startup folder, overwriting any
    ''' existing one. False deletes the shortcut if present. A missing source or an access error is
    ''' shown and returns False.
    ''' </summary>
    Private Function SetStartUp(ByVal startUpFlg As Boolean) As Boolean
        Try
            Dim startUpPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Startup), c_SELSALIA_S)

            If startUpFlg Then
                System.IO.File.Copy(Info.DIR_WK & c_SELSALIA_S, startUpPath, True)
            Else
                If System.IO.File.Exists(startUpPath) = True Then
                    System.IO.File.Delete(startUpPath)
                End If
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Return False
        End Try
    End Function
#Region "自動バックアップ設定"
    ''' <summary>
    ''' Sets the text of the first element with that tag anywhere in the document and saves in
    ''' place. Returns False when the file or the element is missing or any load or save error
    ''' occurs.
    ''' </summary>
    Public Function writeXML(ByVal xmlPath As String, _
                            ByVal nodeName As String, _
                            ByVal value As String) As Boolean

        Try
            If Not System.IO.File.Exists(xmlPath) Then Return False
            Dim xml As New XmlDocument
            xml.Load(xmlPath)
            Dim nod As XmlNodeList = xml.GetElementsByTagName(nodeName)
            If nod.Count = 0 Then Return False
            nod(0).InnerText = value
            xml.Save(xmlPath)
            xml = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the named column of the first row of the table, or of the first table when table is
    ''' empty. A missing file, table or column, or any read error, gives an empty string.
    ''' </summary>
    Public Function readXML(ByVal xmlPath As String, _
                             ByVal table As String, _
                             ByVal nodeName As String) As String
        Try

            Dim ds As New DataSet
            Dim resultValue As String = String.Empty
            If Not System.IO.File.Exists(xmlPath) Then Return String.Empty
            ds.ReadXml(xmlPath)

            If Not table.Equals(String.Empty) Then
                ' DataSet.ReadXml infers a table for each element that has child elements, so
                ' Setting becomes a table whose columns are its children, and Rows(0) is the first
                ' Setting element.
                resultValue = CStr(ds.Tables(table).Rows(0).Item(nodeName))
            Else
                resultValue = CStr(ds.Tables(0).Rows(0).Item(nodeName))
            End If

            ds.Dispose()
            Return resultValue
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Builds five CRLF-terminated lines: the header, a detail label, the message, a location label
    ''' and the stack trace.
    ''' </summary>
    Public Function ShowErrMsg(ByVal errHeader As String, ByVal errMsg As String, ByVal errStack As String) As String
        Try
            Dim msgValue As String = String.Empty
            Dim errIN As String = "エラー詳細:"
            Dim errSta As String = "エラー発生場所:"

            msgValue = msgValue + errHeader + vbCrLf
            msgValue = msgValue + errIN + vbCrLf + errMsg + vbCrLf
            msgValue = msgValue + errSta + vbCrLf + errStack + vbCrLf

            Return msgValue
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

#Region "Database Optimization"
    ''' <summary>
    ''' Only mode 0 is handled; any other mode returns Nothing. Returns the existing files named in
    ''' the MDB_FILE column of DB_CONTROL, with quateren.mdb last. Returns Nothing when none exist.
    ''' </summary>
    Private Function Get_MDBFile(ByVal prmMode As Integer) As String()
        Try
            Dim intCnt As Integer = 0
            Dim strMDB() As String = Nothing
            Dim strFile As String = String.Empty
            Dim strMDBFile As String = String.Empty

            If prmMode = 0 Then
                Dim ds As New DataSet
                ' The system configuration in the chain XML folder is read as a DataSet. A missing
                ' DB_CONTROL table or MDB_FILE column adds no entries but is not an error.
                ds.ReadXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, Info.SYSCONF_FILE))
                If ds.Tables.Contains("DB_CONTROL") Then
                    If ds.Tables("DB_CONTROL").Columns.Contains("MDB_FILE") Then
                        For Each dtr As DataRow In ds.Tables("DB_CONTROL").Rows
                            If Not IsDBNull(dtr("MDB_FILE")) Then
                                strMDBFile = dtr("MDB_FILE").ToString
                                ' Only names whose file exists under DIR_MDB are kept, stored as
                                ' full paths. The array grows one slot at a time with ReDim
                                ' Preserve.
                                If File.Exists(System.IO.Path.Combine(Info.DIR_MDB, strMDBFile)) Then
                                    ReDim Preserve strMDB(intCnt)
                                    strMDB(intCnt) = System.IO.Path.Combine(Info.DIR_MDB, strMDBFile)
                                    intCnt += 1
                                End If
                            End If
                        Next
                    End If
                End If


                ' quateren.mdb is appended after the listed files whenever it exists; if
                ' DB_CONTROL also names it, it appears twice.
                strFile = System.IO.Path.Combine(Info.DIR_MDB, "quateren.mdb")
                If File.Exists(strFile) Then
                    ReDim Preserve strMDB(intCnt)
                    strMDB(intCnt) = strFile

                End If
                Return strMDB
            End If
        Catch ex As Exception
            ' After the message the function falls through to Nothing, so the caller also reports
            ' that no files were found.
            MsgBox(ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Order: stop engines and close history, back up every file, then compact, verify and swap
    ''' each file in turn. Any failure returns False at once.
    ''' </summary>
    Public Function CompactMDB(ByVal prmMDB() As String) As Boolean
        Try

            Dim objJRO As JRO.JetEngine = New JRO.JetEngine

            ctlProgressBar.Value = 0
            ctlProgressBar.Increment(5)

            ' Engines are stopped and the history database is closed before files are copied or
            ' replaced, so the files are not held open. The Finally below reopens history on every
            ' exit, including the early Return False paths.
            Info.DBECTL.AllEngineStop()
            Info.setHistoryDBClose()

            ' Every backup finishes before the first compaction, so a backup failure leaves all
            ' databases untouched.
            If Not MDBBackup(prmMDB) Then
                MsgBox("最適化前バックアップ処理でエラーが発生しました", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            '最適化処理を実行
            If prmMDB.Length > 0 Then
                For intCnt As Integer = 0 To prmMDB.Length - 1

                    If IsNothing(objJRO) Then
                        objJRO = New JRO.JetEngine
                    Else
                        objJRO = Nothing
                        objJRO = New JRO.JetEngine
                    End If

                    ' prmMDB entries are already full paths, and Path.Combine returns a rooted
                    ' second argument unchanged, so DIR_MDB has no effect here.
                    Dim strFromDB As String = Path.Combine(Info.DIR_MDB, prmMDB(intCnt))
                    ' Compacts into a sibling file, e.g. "quateren.mdb" to "quateren.tmp", so the
                    ' original stays as it is until the copy has been checked.
                    Dim strToDB As String = Path.ChangeExtension(strFromDB, ".tmp")
                    ' Removes a .tmp left over from an interrupted run, because the compaction
                    ' target must not already exist.
                    If File.Exists(strToDB) Then File.Delete(strToDB)

                    Dim strFromMDBName As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFromDB
                    Dim strToMDBName As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strToDB

                    ' A failure on one file returns immediately: databases earlier in the list
                    ' stay compacted and later ones are not processed.
                    Try
                        log.INFO("<<最適化処理の開始>> " & strFromDB)
                        objJRO.CompactDatabase(strFromMDBName, strToMDBName)
                        ctlProgressBar.Increment(10)
                    Catch ex As Exception
                        MsgBox("最適化処理エラー" & vbCrLf & ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
                        Return False
                    End Try

                    Try
                        ' Opening and closing a connection checks that the compacted file opens as
                        ' a database before the original is deleted.
                        Dim oleCon As New OleDbConnection(strToMDBName)
                        oleCon.Open()
                        oleCon.Close()
                        ctlProgressBar.Increment(10)

                    Catch ex As Exception
                        MsgBox("最適化ファイルが開けません" & vbCrLf & ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
                        Return False
                    End Try

                    Try
                        ' Delete followed by Move swaps the compacted copy in. If Move fails after
                        ' Delete, the .backup made by MDBBackup is the remaining copy of that
                        ' database.
                        File.Delete(strFromDB)
                        File.Move(strToDB, strFromDB)
                        ctlProgressBar.Increment(10)

                    Catch ex As Exception
                        MsgBox(ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
                        Return False
                    End Try

                Next
            End If

            objJRO = Nothing


            Return True
        Catch ex As Exception
            MsgBox(ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
        Finally
            Info.setHistoryDBOpen()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Copies each file next to itself, overwriting any earlier backup, and adds 5 to the progress
    ''' bar per file. The first copy error stops the loop and returns False.
    ''' </summary>
    Private Function MDBBackup(ByVal prmMDB() As String) As Boolean
        Try
            For intCntB As Integer = 0 To prmMDB.Length - 1
                Dim strBackFile As String
                ' One backup generation per database: "quateren.mdb" becomes "quateren.backup",
                ' overwritten on each run.
                strBackFile = Path.ChangeExtension(prmMDB(intCntB), ".backup")
                ctlProgressBar.Increment(5)
                File.Copy(prmMDB(intCntB), strBackFile, True)
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>Occurs when settings file not exist</summary>
    ''' <remarks>Save new files to the backup tool folder.</remarks>
    Public Sub CreateXMLFile()
        Try
            Dim xml As New XmlDocument

            ' Creates DIR_XML when needed, then writes a new document with Used set to 0 (the
            ' first radio) and WkDir set to wk\backupAt joined by the platform separator.
            CONF_DIR_PATH = Info.DIR_XML
            If Not System.IO.Directory.Exists(CONF_DIR_PATH) Then
                System.IO.Directory.CreateDirectory(CONF_DIR_PATH)
            End If

            Dim strXmlElem As String = String.Empty

            strXmlElem = strXmlElem + "<?xml version='1.0'?>"
            strXmlElem = strXmlElem + "<BackupToolXML>"
            strXmlElem = strXmlElem + "<" + SETTING_TABLE + ">"
            strXmlElem = strXmlElem + "<" + USE_KEY + ">0</" + USE_KEY + ">"
            strXmlElem = strXmlElem + "<" + DIR_KEY + ">wk" + DirSep + "backupAt</" + DIR_KEY + ">"
            strXmlElem = strXmlElem + "</" + SETTING_TABLE + ">"
            strXmlElem = strXmlElem + "</" + "BackupToolXML" + ">"

            xml.LoadXml(strXmlElem)
            xml.Save(CONF_DIR_PATH + DirSep + BACKUP_XML)
            xml = Nothing


        Catch ex As Exception
            ' Failures are rethrown with a formatted message, which btnAutoBackupSave_Click's
            ' handler formats again.
            Throw New Exception(ShowErrMsg("設定ファイルの作成に失敗しました", ex.Message.ToString, ex.StackTrace.ToString))
        End Try
    End Sub

#End Region

#End Region

End Class
