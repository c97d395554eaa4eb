' Provides a base screen for choosing one of five reports, narrowing it with up to five condition
' pairs, and printing or previewing it. Info must be set before InitDisplay runs. InitDisplay
' creates scr from Info and loads the screen-definition XML, and every later step reads
' properties, extra values and WHERE conditions through scr. Checking a report radio button stores
' that report's ID, type and status column, and it rebuilds the condition controls when the type
' changes. A print request from the toolbar, F5 or F6 goes through outPint: it opens
' clsPrintOutProc for the report ID, builds the WHERE hash from the visible conditions, fills
' ParentDs, stops on an empty first table, builds the XSD dataset, and prints or previews. Most
' steps are Overridable, so a derived screen can replace any one of them and keep the rest of the
' chain.
Partial Public Class FrmV7BasePrintOut
    Inherits System.Windows.Forms.Form

#Region "共通に使用する"
#Region " 共通で使用する変数 "

    ''' <summary>
    ''' Supplies the database control, chain and user codes, XML folder, OEM flag and history
    ''' logging; only the second constructor assigns it, so with the parameterless constructor it
    ''' stays Nothing until someone sets it.
    ''' </summary>
    Public Info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Created only in InitDisplay; every handler and print step calls through it, so none of them
    ''' can work before InitDisplay has run.
    ''' </summary>
    Public scr As GarleDex.clsScreenCtl
    '画面制御するクラス
    Public DISPLAY_ID As String = "DISP_PRT_DEFAULT"
    '画面ID
    Public DISPLAY_NAME As String = "PRT_DEFAULT"
    'タイトル
    Public SelectReportID As String
    'どの帳票はクリックされている
    Public SelectReportType As String
    '選択した帳票タイプ
    Public SelectReportStatusColumn As String
    ''' <summary>
    ''' Suffixes appended to a report radio button's name to look up its extra values; for rdoRpt2
    ''' the keys become "rdoRpt2_ID", "rdoRpt2_TYPE" and "rdoRpt2_STATUS".
    ''' </summary>
    Public Const c_ID As String = "_ID"
    'printers_native_forms_.xmlの帳票IDの拡張情報
    Public Const c_TYPE As String = "_TYPE"
    'printers_native_forms_.xmlの帳票タイプの拡張情報
    Public Const c_STATUS As String = "_STATUS"
    'printers_native_forms_.xmlの帳票状態カラムの拡張情報
    Private strSelectRadioName As String
#End Region
    ''' <summary>
    ''' Designer constructor; Info stays Nothing and DISPLAY_ID keeps its default value.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The field keeps the passed shared-info reference, and paraDispID replaces the default screen
    ''' ID, which selects the XML file InitDisplay loads.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDispID As String)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        Info = paraInfo
        DISPLAY_ID = paraDispID
    End Sub
#End Region
#Region "画面初期化"
    ''' <summary>
    ''' Only defers to the base class; loading does not call InitDisplay, so showing the form alone
    ''' leaves scr unset.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' The order matters: scr must exist before the radio buttons get their properties, and those
    ''' properties must be in place before rdoRpt1 is checked, because checking an unchecked button
    ''' fires rdoRpt_CheckedChanged, which reads extra values and builds the condition controls.
    ''' </summary>
    Public Overridable Sub InitDisplay()
        Try
            '画面初期化
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            ' The definition file is DISPLAY_ID plus ".xml" inside the chain XML folder; with the
            ' default ID that is DISP_PRT_DEFAULT.xml.
            scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            'OEMの場合色、アイコンの変更
            If Info.SYSTEM_OEM_FLG = 1 Then
                ' When SYSTEM_OEM_FLG is 1, the icon, background and screen control are restyled,
                ' and the exit button takes image 0 of oemImageList.
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.ctl_Gamen)
                '20080815 IconImageがリソースに入っている、ImageListのImageIndex値指定に変更
                Me.ctlToolBar_Exit.ImageList = Me.oemImageList
                Me.tbbExit.ImageIndex = 0
            End If
            ' The title comes from the definition and is copied to DISPLAY_NAME, which later
            ' serves as the message box caption and the history name.
            Me.Text = scr.getMyTitle
            'グローバルへ
            DISPLAY_NAME = Me.Text
            '帳票
            setRptRadioButton()
            '対象
            setDataRadioButton()
            '初期化
            rdoRpt1.Checked = True
            'プロシージャ履歴
            Info.setProcHistory(DISPLAY_NAME, "画面開始", 0)
        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Info.setProcHistory("各種帳票出力", "処理エラー", 9)
            ' On any failure the form logs status 9 and disposes itself, while success logs status
            ' 0, so the caller receives a disposed form when setup fails.
            Me.Dispose()
        End Try
    End Sub
#End Region
#Region "帳票、対象選択"
    ''' <summary>
    ''' Applies definition properties to all five report buttons; errors are shown but not rethrown,
    ''' so InitDisplay goes on to the next step.
    ''' </summary>
    Public Overridable Sub setRptRadioButton()
        Try
            scr.setSimpleObjectProperty(rdoRpt1)
            scr.setSimpleObjectProperty(rdoRpt2)
            scr.setSimpleObjectProperty(rdoRpt3)
            scr.setSimpleObjectProperty(rdoRpt4)
            scr.setSimpleObjectProperty(rdoRpt5)
        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub
    ''' <summary>
    ''' Same treatment for the new, reprint and all data-scope buttons, which setWhereComboBox later
    ''' restyles per report type.
    ''' </summary>
    Public Overridable Sub setDataRadioButton()
        Try
            scr.setSimpleObjectProperty(rdoNew)
            scr.setSimpleObjectProperty(rdoRe)
            scr.setSimpleObjectProperty(rdoAll)
        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub
    ''' <summary>
    ''' Attaches or detaches the five From-combo handlers; AddHandler adds a delegate again on every
    ''' call, so True and False calls must stay paired, otherwise the auto-fill would run more than
    ''' once per selection.
    ''' </summary>
    Public Overridable Sub setcboWhereEvent(ByVal EventFlg As Boolean)
        If EventFlg = True Then
            AddHandler cboWhere1.SelectedIndexChanged, AddressOf cboWhere1_SelectedIndexChanged
            AddHandler cboWhere3.SelectedIndexChanged, AddressOf cboWhere3_SelectedIndexChanged
            AddHandler cboWhere5.SelectedIndexChanged, AddressOf cboWhere5_SelectedIndexChanged
            AddHandler cboWhere7.SelectedIndexChanged, AddressOf cboWhere7_SelectedIndexChanged
            AddHandler cboWhere9.SelectedIndexChanged, AddressOf cboWhere9_SelectedIndexChanged
        Else
            RemoveHandler cboWhere1.SelectedIndexChanged, AddressOf cboWhere1_SelectedIndexChanged
            RemoveHandler cboWhere3.SelectedIndexChanged, AddressOf cboWhere3_SelectedIndexChanged
            RemoveHandler cboWhere5.SelectedIndexChanged, AddressOf cboWhere5_SelectedIndexChanged
            RemoveHandler cboWhere7.SelectedIndexChanged, AddressOf cboWhere7_SelectedIndexChanged
            RemoveHandler cboWhere9.SelectedIndexChanged, AddressOf cboWhere9_SelectedIndexChanged
        End If
    End Sub
    ''' <summary>
    ''' Wired only through setcboWhereEvent rather than Handles, so setWhereComboBox can switch it
    ''' off while lists are cleared and refilled.
    ''' </summary>
    Private Sub cboWhere1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboWhere1select2cbowhere2()
    End Sub
    ''' <summary>
    ''' Copies the From value into the To box only while To is empty: pick "A" in cboWhere1 with
    ''' cboWhere2 empty and cboWhere2 becomes "A"; pick "B" afterwards and cboWhere2 stays "A".
    ''' </summary>
    Public Overridable Sub cboWhere1select2cbowhere2()
        If Me.cboWhere2.Text = "" Then
            Me.cboWhere2.Text = Me.cboWhere1.Text
        End If
    End Sub
    Private Sub cboWhere3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboWhere3select2cbowhere4()
    End Sub
    ''' <summary>
    ''' Same empty-only copy for the third and fourth condition boxes; the handlers for pairs 5/6,
    ''' 7/8 and 9/10 below follow the identical rule.
    ''' </summary>
    Public Overridable Sub cboWhere3select2cbowhere4()
        If Me.cboWhere4.Text = "" Then
            Me.cboWhere4.Text = Me.cboWhere3.Text
        End If
    End Sub
    Private Sub cboWhere5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboWhere5select2cbowhere6()
    End Sub
    Public Overridable Sub cboWhere5select2cbowhere6()
        If Me.cboWhere6.Text = "" Then
            Me.cboWhere6.Text = Me.cboWhere5.Text
        End If
    End Sub
    Private Sub cboWhere7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboWhere7select2cbowhere8()
    End Sub
    Public Overridable Sub cboWhere7select2cbowhere8()
        If Me.cboWhere8.Text = "" Then
            Me.cboWhere8.Text = Me.cboWhere7.Text
        End If
    End Sub
    Private Sub cboWhere9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboWhere9select2cbowhere10()
    End Sub
    Public Overridable Sub cboWhere9select2cbowhere10()
        If Me.cboWhere10.Text = "" Then
            Me.cboWhere10.Text = Me.cboWhere9.Text
        End If
    End Sub
    ''' <summary>
    ''' Despite its parameter name, it receives the report type from ReportChange, and that type
    ''' keys every definition lookup here. The steps run in this order: detach the handlers, clear
    ''' everything, apply properties, set the And labels, load the combos, then reattach.
    ''' </summary>
    Public Overridable Sub setWhereComboBox(ByVal strRadioName As String)
        Try

            ' Detached first so that clearing and refilling the combos cannot trigger the
            ' From-to-To copy.
            setcboWhereEvent(False)
            '選択されたRadioボタンに従って検索条件を設定する、リセット
            '条件１
            cboWhere1.Items.Clear()
            '条件２
            cboWhere2.Items.Clear()
            '条件３
            cboWhere3.Items.Clear()
            '条件４
            cboWhere4.Items.Clear()
            '条件５
            cboWhere5.Items.Clear()
            '条件６
            cboWhere6.Items.Clear()
            '条件７
            cboWhere7.Items.Clear()
            '条件８
            cboWhere8.Items.Clear()
            '条件９
            cboWhere9.Items.Clear()
            '条件１０
            cboWhere10.Items.Clear()

            ' Emptied so that conditions typed for the previous report type are not carried into
            ' the new one.
            txtWhere1.Text = ""
            txtWhere2.Text = ""
            txtWhere3.Text = ""
            txtWhere4.Text = ""
            txtWhere5.Text = ""
            txtWhere6.Text = ""
            txtWhere7.Text = ""
            txtWhere8.Text = ""
            txtWhere9.Text = ""
            txtWhere10.Text = ""


            'この制限条件と関連するWHERE文のLABEL
            scr.setSimpleObjectProperty(Me.lblWhere1.Name, strRadioName, lblWhere1)
            ' Each control takes its properties from the definition under its own name and the
            ' report type; this is where Visible is decided, and the And labels, the combo loading
            ' and makeSQLWhere all depend on it afterwards.
            scr.setSimpleObjectProperty(Me.lblWhere2.Name, strRadioName, lblWhere2)
            scr.setSimpleObjectProperty(Me.lblWhere3.Name, strRadioName, lblWhere3)
            scr.setSimpleObjectProperty(Me.lblWhere4.Name, strRadioName, lblWhere4)
            scr.setSimpleObjectProperty(Me.lblWhere5.Name, strRadioName, lblWhere5)

            'この制限条件と関連するWHERE文のコンボボックス
            scr.setSimpleObjectProperty(Me.cboWhere1.Name, strRadioName, cboWhere1)
            scr.setSimpleObjectProperty(Me.cboWhere2.Name, strRadioName, cboWhere2)
            scr.setSimpleObjectProperty(Me.cboWhere3.Name, strRadioName, cboWhere3)
            scr.setSimpleObjectProperty(Me.cboWhere4.Name, strRadioName, cboWhere4)
            scr.setSimpleObjectProperty(Me.cboWhere5.Name, strRadioName, cboWhere5)
            scr.setSimpleObjectProperty(Me.cboWhere6.Name, strRadioName, cboWhere6)
            scr.setSimpleObjectProperty(Me.cboWhere7.Name, strRadioName, cboWhere7)
            scr.setSimpleObjectProperty(Me.cboWhere8.Name, strRadioName, cboWhere8)
            scr.setSimpleObjectProperty(Me.cboWhere9.Name, strRadioName, cboWhere9)
            scr.setSimpleObjectProperty(Me.cboWhere10.Name, strRadioName, cboWhere10)

            'この制限条件と関連するWHERE文のテキストボックス
            scr.setSimpleObjectProperty(Me.txtWhere1.Name, strRadioName, txtWhere1)
            scr.setSimpleObjectProperty(Me.txtWhere2.Name, strRadioName, txtWhere2)
            scr.setSimpleObjectProperty(Me.txtWhere3.Name, strRadioName, txtWhere3)
            scr.setSimpleObjectProperty(Me.txtWhere4.Name, strRadioName, txtWhere4)
            scr.setSimpleObjectProperty(Me.txtWhere5.Name, strRadioName, txtWhere5)
            scr.setSimpleObjectProperty(Me.txtWhere6.Name, strRadioName, txtWhere6)
            scr.setSimpleObjectProperty(Me.txtWhere7.Name, strRadioName, txtWhere7)
            scr.setSimpleObjectProperty(Me.txtWhere8.Name, strRadioName, txtWhere8)
            scr.setSimpleObjectProperty(Me.txtWhere9.Name, strRadioName, txtWhere9)
            scr.setSimpleObjectProperty(Me.txtWhere10.Name, strRadioName, txtWhere10)

            'グループ
            scr.setSimpleObjectProperty(Me.grpWhere.Name, strRadioName, grpWhere)

            'データ
            scr.setSimpleObjectProperty(Me.rdoNew.Name, strRadioName, rdoNew)
            scr.setSimpleObjectProperty(Me.rdoRe.Name, strRadioName, rdoRe)
            scr.setSimpleObjectProperty(Me.rdoAll.Name, strRadioName, rdoAll)
            scr.setSimpleObjectProperty(Me.grpData.Name, strRadioName, grpData)

            'Andラベルの表示処理
            If cboWhere2.Visible Or txtWhere2.Visible Then
                ' An And label shows only when the second control of its pair, combo or text box,
                ' is visible, meaning the condition is a From/To range; with cboWhere2 and
                ' txtWhere2 both hidden, lblAnd1 is hidden.
                lblAnd1.Visible = True
            Else
                lblAnd1.Visible = False
            End If

            If cboWhere4.Visible Or txtWhere4.Visible Then
                lblAnd2.Visible = True
            Else
                lblAnd2.Visible = False
            End If

            If cboWhere6.Visible Or txtWhere6.Visible Then
                lblAnd3.Visible = True
            Else
                lblAnd3.Visible = False
            End If
            If cboWhere8.Visible Or txtWhere8.Visible Then
                lblAnd4.Visible = True
            Else
                lblAnd4.Visible = False
            End If
            If cboWhere10.Visible Or txtWhere10.Visible Then
                lblAnd5.Visible = True
            Else
                lblAnd5.Visible = False
            End If
            'コンボボックス項目設定

            If cboWhere1.Visible Then
                ' Items load only for visible From combos, and only after the properties above,
                ' since the visibility test depends on them; combos with TextMode 2 are re-sorted
                ' with MySorted(1).
                scr.setComboBoxItem(strRadioName, cboWhere1, Nothing)
                If cboWhere1.TextMode = 2 Then
                    cboWhere1.MySorted(1)
                End If

                ' The To combo has no list of its own; it copies the From combo's items after
                ' sorting, so both show the same entries in the same order.
                If cboWhere2.Visible Then
                    Dim j As Integer
                    ' Runs from 0 to Count - 1, so an empty From list leaves the To list empty as
                    ' well.
                    For j = 0 To cboWhere1.Items.Count - 1
                        cboWhere2.Items.Add(cboWhere1.Items(j))
                    Next
                End If
            End If

            If cboWhere3.Visible Then
                scr.setComboBoxItem(strRadioName, cboWhere3, Nothing)
                If cboWhere3.TextMode = 2 Then
                    cboWhere3.MySorted(1)
                End If

                If cboWhere4.Visible Then
                    Dim j As Integer
                    For j = 0 To cboWhere3.Items.Count - 1
                        cboWhere4.Items.Add(cboWhere3.Items(j))
                    Next
                End If
            End If

            If cboWhere5.Visible Then
                scr.setComboBoxItem(strRadioName, cboWhere5, Nothing)
                If cboWhere5.TextMode = 2 Then
                    cboWhere5.MySorted(1)
                End If

                If cboWhere6.Visible Then
                    Dim j As Integer
                    For j = 0 To cboWhere5.Items.Count - 1
                        cboWhere6.Items.Add(cboWhere5.Items(j))
                    Next
                End If
            End If

            If cboWhere7.Visible Then
                scr.setComboBoxItem(strRadioName, cboWhere7, Nothing)
                If cboWhere7.TextMode = 2 Then
                    cboWhere7.MySorted(1)
                End If

                If cboWhere8.Visible Then
                    Dim j As Integer
                    For j = 0 To cboWhere7.Items.Count - 1
                        cboWhere8.Items.Add(cboWhere7.Items(j))
                    Next
                End If
            End If

            If cboWhere9.Visible Then
                scr.setComboBoxItem(strRadioName, cboWhere9, Nothing)
                If cboWhere9.TextMode = 2 Then
                    cboWhere9.MySorted(1)
                End If

                If cboWhere10.Visible Then
                    Dim j As Integer
                    For j = 0 To cboWhere9.Items.Count - 1
                        cboWhere10.Items.Add(cboWhere9.Items(j))
                    Next
                End If
            End If

            ' Reached only when nothing above throws; after an exception the handlers stay
            ' detached until a later call succeeds.
            setcboWhereEvent(True)

        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub
    ''' <summary>
    ''' CheckedChanged fires for both the button being unchecked and the one being checked; the
    ''' unchecked one exits here, so each switch is handled once. The stored name is what
    ''' ReportChange reads.
    ''' </summary>
    Private Sub rdoRpt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoRpt1.CheckedChanged, rdoRpt2.CheckedChanged, rdoRpt3.CheckedChanged, rdoRpt4.CheckedChanged, rdoRpt5.CheckedChanged
        Try
            Dim rad As RadioButton = CType(sender, RadioButton)
            If rad.Checked = False Then
                Exit Sub
            End If
            strSelectRadioName = rad.Name
            Dim SelectType As String = scr.getExtraValue(strSelectRadioName & c_TYPE)
            SelectReportID = scr.getExtraValue(strSelectRadioName & c_ID)
            SelectReportStatusColumn = scr.getExtraValue(strSelectRadioName & c_STATUS)
            ReportChange()
        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub

    ''' <summary>
    ''' The report ID and status column are reloaded on every change, but the conditions are rebuilt
    ''' only when the type differs from the last one; two reports sharing a type therefore keep the
    ''' conditions already entered while the ID changes.
    ''' </summary>
    Public Overridable Sub ReportChange()
        Try
            'ラジオボタン変更された時
            Dim SelectType As String = scr.getExtraValue(strSelectRadioName & c_TYPE)
            SelectReportID = scr.getExtraValue(strSelectRadioName & c_ID)
            SelectReportStatusColumn = scr.getExtraValue(strSelectRadioName & c_STATUS)
            If SelectReportType = SelectType Then
                Exit Sub
            Else
                SelectReportType = SelectType
            End If
            setWhereComboBox(SelectReportType)
        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub
#End Region
#Region "ボタンイベント"
    '終了処理ボタンが押された時
    Private Sub ctlToolBar_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        ' Closing runs OnClosing and then OnFormClosed, which handle the history entry and
        ' disposal.
        Me.Close()
    End Sub
    '終了処理
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base runs first so that Closing subscribers can cancel; if they do, no history is
        ' written and the controls keep their leave events.
        MyBase.OnClosing(e)
        If e.Cancel Then
            Exit Sub
        End If
        'プロシージャ履歴
        Info.setProcHistory(DISPLAY_NAME, "画面終了", 0)
        ' Turns off the leave events on all ten text boxes and ten combos before the form goes
        ' away.
        txtWhere1.setLeaveEvent(False)
        txtWhere2.setLeaveEvent(False)
        txtWhere3.setLeaveEvent(False)
        txtWhere4.setLeaveEvent(False)
        txtWhere5.setLeaveEvent(False)
        txtWhere6.setLeaveEvent(False)
        txtWhere7.setLeaveEvent(False)
        txtWhere8.setLeaveEvent(False)
        txtWhere9.setLeaveEvent(False)
        txtWhere10.setLeaveEvent(False)
        cboWhere1.setLeaveEvent(False)
        cboWhere2.setLeaveEvent(False)
        cboWhere3.setLeaveEvent(False)
        cboWhere4.setLeaveEvent(False)
        cboWhere5.setLeaveEvent(False)
        cboWhere6.setLeaveEvent(False)
        cboWhere7.setLeaveEvent(False)
        cboWhere8.setLeaveEvent(False)
        cboWhere9.setLeaveEvent(False)
        cboWhere10.setLeaveEvent(False)


    End Sub
    Protected Overrides Sub OnFormClosed(ByVal e As System.Windows.Forms.FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        ' Disposes the form once it has closed, so a closed instance cannot be shown again.
        Me.Dispose()
    End Sub
    '印刷処理
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Try
            ' The form is disabled while outPint runs, blocking a second request until it returns.
            Me.Enabled = False
            ' The clicked button's position becomes the output type: 0 prints and 1 previews,
            ' matching the Select in outPint; any other index builds the data but outputs nothing.
            outPint(Me.ctlToolBar.Buttons.IndexOf(e.Button))
            Me.Enabled = True
        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub

    ''' <summary>
    ''' The steps must run in this order because each one relies on the previous one: the print
    ''' object is initialised for the report, ParentDs is filled using the screen's conditions,
    ''' emptiness is checked, the XSD dataset is built, and then output starts. Any step returning
    ''' False ends the request after its own message.
    ''' </summary>
    Public Overridable Sub outPint(ByVal intType As Integer)
        Try
            Dim print As New clsPrintOutProc(Info)
            ' If no report is selected, SelectReportID is Nothing and ToUpper throws, which ends
            ' in the catch below with the failure message.
            If print.initPrint(SelectReportID.ToUpper) = False Then
                MsgBox("印刷処理に失敗しました" & vbCrLf & print.ERR_MSG)
                Exit Sub
            End If

            If makePrintDataSet(print) = False Then
                Exit Sub
            End If

            '画面の検索結果がゼロの場合、帳票を作成しない
            If ParentDs.Tables(0).Rows.Count = 0 Then
                ' Only the first table's row count is checked; with zero rows no report is
                ' produced.
                MsgBox("該当データは存在しません", MsgBoxStyle.Information, Text)
                Exit Sub
            End If


            If makeXsdDs(print) = False Then
                Exit Sub
            End If
            ' 0 calls startPrintOut(False, True) for printing (F5), and 1 calls
            ' startPrintOut(True, True) for preview (F6).
            Select Case intType
                Case 0
                    print.startPrintOut(False, True)
                Case 1
                    print.startPrintOut(True, True)
            End Select
            ' The print object reference is dropped and a collection is forced, releasing memory
            ' once output is finished.
            print = Nothing
            '20070627 印刷が終わってもメモリーを開放されていなかったチェック
            GC.Collect()
        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub

#End Region
#Region "帳票データセット作成"
    ''' <summary>
    ''' makeSQLWhere replaces the hash created here with a fresh one through its ByRef parameter,
    ''' and getDBdata then receives that hash together with ParentDs, whose first table outPint
    ''' tests next.
    ''' </summary>
    Public Overridable Function makePrintDataSet(ByRef printProc As clsPrintOutProc) As Boolean
        Try
            Dim WHash As WeldeVio.IT2EXHashTable = New WeldeVio.IT2EXHashTable
            If makeSQLWhere(WHash) = False Then
                Return False
            End If
            ' A False result shows the print object's ERR_MSG and stops outPint before the
            ' empty-data check.
            If printProc.getDBdata(ParentDs, True, True, WHash) = False Then
                MsgBox("印刷処理に失敗しました" & vbCrLf & printProc.ERR_MSG)
                Return False
            End If

            Return True
        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the report's XSD dataset from the already filled ParentDs, so it must follow
    ''' makePrintDataSet.
    ''' </summary>
    Public Overridable Function makeXsdDs(ByRef printProc As clsPrintOutProc) As Boolean
        Try
            If printProc.setXsdDsFromSimgleDs(ParentDs) = False Then
                MsgBox("印刷処理に失敗しました" & vbCrLf & printProc.ERR_MSG)
                Return False
            End If
            Return True
        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Public names shared with derived screens; ParentDs below holds the data fetched for the
    ''' selected report.
    ''' </summary>
    Public Const c_PARENT_SQL As String = "DATASET_SQL"
    Public c_REPORT_ID As String = "REPORT_ID"
    '親データセットはいろんなSQLを持っている、選択した帳票をＩＤ別に取り出す
    Public ParentDs As DataSet

#End Region
#Region "データセット作成補助"
    '画面の検索条件に組み合わせてSQLを作成する。
    Public Overridable Function makeSQLWhere(ByRef WHash As WeldeVio.IT2EXHashTable) As Boolean
        ' For each of the five pairs, at most one branch runs, tested in this order: both text
        ' boxes visible gives a From/To range, the first text box alone gives a single value, both
        ' combos give a range, and the first combo alone gives a single value. A pair with nothing
        ' visible adds no condition. Text boxes win over combos, and a visible second box whose
        ' first box is hidden falls through to the combo tests. Every condition is keyed by
        ' SelectReportType.
        Try
            'SQLのWHERE文のHashTable
            WHash = New WeldeVio.IT2EXHashTable
            '条件別設定、テキストボックスが複数の場合
            If txtWhere1.Visible = True And txtWhere2.Visible = True Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere1, SelectReportType, txtWhere2, SelectReportType, WHash)
            ElseIf txtWhere1.Visible = True And txtWhere2.Visible = False Then
                scr.setDBWhereHashWithTextBox(txtWhere1, SelectReportType, WHash, "")
            ElseIf cboWhere1.Visible = True And cboWhere2.Visible = True Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere1, SelectReportType, cboWhere2, SelectReportType, WHash)
            ElseIf cboWhere1.Visible = True And cboWhere2.Visible = False Then
                scr.setDBWhereHashWithComboBox(cboWhere1, SelectReportType, WHash, "")
            End If

            'テキストボックスが複数の場合
            If txtWhere3.Visible = True And txtWhere4.Visible = True Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere3, SelectReportType, txtWhere4, SelectReportType, WHash)
            ElseIf txtWhere3.Visible = True And txtWhere4.Visible = False Then
                scr.setDBWhereHashWithTextBox(txtWhere3, SelectReportType, WHash, "")
            ElseIf cboWhere3.Visible = True And cboWhere4.Visible = True Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere3, SelectReportType, cboWhere4, SelectReportType, WHash)
            ElseIf cboWhere3.Visible = True And cboWhere4.Visible = False Then
                scr.setDBWhereHashWithComboBox(cboWhere3, SelectReportType, WHash, "")
            End If

            'テキストボックスが複数の場合
            If txtWhere5.Visible = True And txtWhere6.Visible = True Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere5, SelectReportType, txtWhere6, SelectReportType, WHash)
            ElseIf txtWhere5.Visible = True And txtWhere6.Visible = False Then
                scr.setDBWhereHashWithTextBox(txtWhere5, SelectReportType, WHash, "")
            ElseIf cboWhere5.Visible = True And cboWhere6.Visible = True Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere5, SelectReportType, cboWhere6, SelectReportType, WHash)
            ElseIf cboWhere5.Visible = True And cboWhere6.Visible = False Then
                scr.setDBWhereHashWithComboBox(cboWhere5, SelectReportType, WHash, "")
            End If

            'テキストボックスが複数の場合
            If txtWhere7.Visible = True And txtWhere8.Visible = True Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere7, SelectReportType, txtWhere8, SelectReportType, WHash)
            ElseIf txtWhere7.Visible = True And txtWhere8.Visible = False Then
                scr.setDBWhereHashWithTextBox(txtWhere7, SelectReportType, WHash, "")
            ElseIf cboWhere7.Visible = True And cboWhere8.Visible = True Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere7, SelectReportType, cboWhere8, SelectReportType, WHash)
            ElseIf cboWhere7.Visible = True And cboWhere8.Visible = False Then
                scr.setDBWhereHashWithComboBox(cboWhere7, SelectReportType, WHash, "")
            End If

            'テキストボックスが複数の場合
            If txtWhere9.Visible = True And txtWhere10.Visible = True Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere9, SelectReportType, txtWhere10, SelectReportType, WHash)
            ElseIf txtWhere9.Visible = True And txtWhere10.Visible = False Then
                scr.setDBWhereHashWithTextBox(txtWhere9, SelectReportType, WHash, "")
            ElseIf cboWhere9.Visible = True And cboWhere10.Visible = True Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere9, SelectReportType, cboWhere10, SelectReportType, WHash)
            ElseIf cboWhere9.Visible = True And cboWhere10.Visible = False Then
                scr.setDBWhereHashWithComboBox(cboWhere9, SelectReportType, WHash, "")
            End If
            Return True
        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Treats "false" in any letter case and the empty string as False and everything else as True:
    ''' "False" gives False and "1" gives True; Nothing makes ToUpper throw, and the catch returns
    ''' False.
    ''' </summary>
    Private Function checkScrColumn(ByVal strValue As String) As Boolean
        Try
            If strValue.ToUpper = "FALSE" Then
                Return False
            End If
            If strValue = String.Empty Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region
#Region " KeyDownイベント"
    ''' <summary>
    ''' KeyPreview is switched off while a key is handled and restored in Finally on every path,
    ''' including the early returns.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            KeyPreview = False

            ' F4 and F10 are swallowed with no action; F5 prints, F6 previews and F12 closes, and
            ' every other key goes to the base class.
            Select Case keyData
                Case Keys.F4
                    Return True
                Case Keys.F5
                    Me.Enabled = False
                    '印刷に戻る処理
                    outPint(0)
                    Me.Enabled = True
                    Return True
                Case Keys.F6
                    Me.Enabled = False
                    'プレビュー処理
                    outPint(1)
                    Me.Enabled = True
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
            ' After an exception the function reaches its end without a Return, so it yields the
            ' default False.
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Text)
        Finally
            KeyPreview = True
        End Try
    End Function
#End Region
End Class
