' Drives a report-printing screen with five report radio buttons, ten where-condition inputs
' arranged as five combo/text pairs, and a toolbar for printing or previewing. Each report radio
' is tied to a report ID, a report type and a status column, read through scr.getExtraValue using
' the radio name plus the _ID, _TYPE and _STATUS suffixes. Changing the report type rebuilds the
' where inputs from the screen definition for that type. A print or preview click first builds a
' where hashtable from the visible inputs, then fills ParentDs through clsPrintOutProc, converts
' it to the print class's xsd dataset, and sends it to the printer or the preview. InitDisplay
' must be called after construction with Info set, because it creates scr and every later step
' calls through scr.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing.Image
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.DataSet
Imports System.ComponentModel


''' <summary>
''' <para>基本印刷画面</para>
''' </summary>
Public Class FrmBasePrintOut

    ''' <summary>
    ''' Supplied by the second constructor. InitDisplay reads the DB control, chain and user codes,
    ''' the XML folder and the OEM flag from it, and operation history is logged through it, so it
    ''' must be set before InitDisplay runs.
    ''' </summary>
    Public Info As IT2ShareInfo.clsShareInfo       '環境設定クラス
    ''' <summary>
    ''' Created in InitDisplay. Every configuration, lookup and where-building call goes through it,
    ''' so any of those methods called earlier hits Nothing and ends in its own error message box.
    ''' </summary>
    Public scr As GarleDex.clsScreenCtl        '画面操作クラス
    ''' <summary>
    ''' 現在のDISPLAY ID
    ''' </summary>
    ''' <remarks></remarks>
    Public DISPLAY_ID As String = "DISP_PRT_DEFAULT"
    ''' <summary>
    ''' 画面名
    ''' </summary>
    ''' <remarks></remarks>
    Public DISPLAY_NAME As String = "PRT_DEFAULT"
    ''' <summary>
    ''' Refreshed on every report switch from the "&lt;radio name&gt;_ID" extra value. outPint
    ''' upper-cases it before passing it to initPrint.
    ''' </summary>
    Public SelectReportID As String  '選択帳票ID
    ''' <summary>
    ''' Acts as the section name passed to scr when the where controls are configured and when WHERE
    ''' entries are built. ReportChange compares it against the new type so that it rebuilds the
    ''' inputs only when the type actually differs.
    ''' </summary>
    Public SelectReportType As String   '選択帳票タイプ
    Public SelectReportStatusColumn As String   '選択帳票条件関連付け項目名

    ''' <summary>
    ''' Lookup keys are built by appending one of these suffixes to a radio name. For example,
    ''' "rdoRpt2" &amp; c_ID gives "rdoRpt2_ID", and that key is passed to scr.getExtraValue.
    ''' </summary>
    Public Const c_ID As String = "_ID"     '画面の各帳票ボタン関連付けコントロール名のサフィックス(1)
    Public Const c_TYPE As String = "_TYPE"   '画面の各帳票ボタン関連付けコントロール名のサフィックス(2)
    Public Const c_STATUS As String = "_STATUS"   '画面の各帳票ボタン関連付けコントロール名のサフィックス(3)

    ''' <summary>
    ''' Set by rdoRpt_CheckedChanged before it calls ReportChange. ReportChange builds all of its
    ''' lookup keys from this name, so the field must be assigned first.
    ''' </summary>
    Private strSelectRadioName As String    '選択中のラジオのコントロール名

    Public Const c_PARENT_SQL As String = "DATASET_SQL"

    Public c_REPORT_ID As String = "REPORT_ID"  '帳票ID(必要に応じて各産業で上書き)
    ''' <summary>
    ''' Passed to printProc.getDBdata in makePrintDataSet, then read by outPint as Tables(0) and
    ''' handed to setXsdDsFromSimgleDs. A successful fetch is therefore expected to leave at least
    ''' one table in it.
    ''' </summary>
    Public ParentDs As DataSet

#Region "  ★画面初期設定  "


    ''' <summary>
    ''' Designer constructor. It leaves Info as Nothing, so InitDisplay cannot succeed until Info is
    ''' assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しはWindows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The display ID chosen here selects the screen definition file. For example,
    ''' "DISP_PRT_DEFAULT" makes InitDisplay load Path.Combine(Info.DIR_CHAIN_XML,
    ''' "DISP_PRT_DEFAULT.xml").
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDispID As String)
        MyBase.New()

        'この呼び出しはWindows フォーム デザイナで必要です。
        InitializeComponent()
        Me.Info = paraInfo
        Me.DISPLAY_ID = paraDispID
    End Sub

#End Region

    ''' <summary>
    ''' 画面が初期表示される時の初期処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Only forwards to the base class. Screen setup does not happen on load, so the caller
        ' must invoke InitDisplay itself.
        MyBase.OnLoad(e)


    End Sub

    ''' <summary>
    ''' 画面より基本情報を再設定する
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub InitDisplay()

        Try
            ' The order matters: scr must exist before initScreen loads the XML, and the XML must
            ' be loaded before the title, the radio settings and the first report selection read
            ' values from it.
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            ' When the flag is 1, the icon, background and ctl_Gamen are styled through scr. The
            ' exit toolbar also switches to oemImageList, and the exit button shows that list's
            ' first image.
            If Info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.ctl_Gamen)
                Me.ctlToolBar_Exit.ImageList = Me.oemImageList
                Me.tbbExit.ImageIndex = 0
            End If
            ' DISPLAY_NAME is replaced by the title from the definition. Every later message box
            ' caption and history entry then uses the screen's real title.
            Me.Text = scr.getMyTitle()
            DISPLAY_NAME = Me.Text

            setRptRadioButton()
            setDataRadioButton()
            ' Checked is set last because, when this actually changes the state, it raises
            ' rdoRpt_CheckedChanged. That handler reads rdoRpt1's extra values and builds the
            ' where inputs for its type, which needs scr and the radio settings to be in place.
            Me.rdoRpt1.Checked = True
            '操作履歴(画面開始)
            Info.setProcHistory(DISPLAY_NAME, "画面開始", 0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, DISPLAY_NAME)
            ' The error history uses a fixed screen name with code 9, so the entry is labelled the
            ' same whether or not the title was read before the failure.
            Info.setProcHistory("各種帳票出力", "処理エラー", 9)
            ' After any setup failure the form is disposed, so a caller should not go on to show
            ' it.
            MyBase.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 出力帳票関連付け
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub setRptRadioButton()

        ' All five radios share a single Try block. An exception on one radio skips the radios
        ' after it, and the form is still left open.
        Try
            scr.setSimpleObjectProperty(rdoRpt1)
            scr.setSimpleObjectProperty(rdoRpt2)
            scr.setSimpleObjectProperty(rdoRpt3)
            scr.setSimpleObjectProperty(rdoRpt4)
            scr.setSimpleObjectProperty(rdoRpt5)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub

    ''' <summary>
    ''' 出力データ選択関連付け
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub setDataRadioButton()

        ' Applies the definition's properties to the three data-selection radios. These same
        ' radios are configured again per report type in setWhereComboBox.
        Try
            scr.setSimpleObjectProperty(rdoNew)
            scr.setSimpleObjectProperty(rdoRe)
            scr.setSimpleObjectProperty(rdoAll)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub

    ''' <summary>
    ''' Where条件のComboBoxにイベントを追加
    ''' </summary>
    ''' <param name="EventFlg">True:追加　False:削除</param>
    ''' <remarks></remarks>
    Public Overridable Sub setcboWhereEvent(ByVal EventFlg As Boolean)
        ' Only the odd-numbered combos get handlers, and each one feeds its even-numbered partner.
        ' setWhereComboBox calls this with False before refilling items and with True afterwards,
        ' so loading items never triggers copying. Each True call is preceded by a False call,
        ' which keeps every handler attached at most once.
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
    ''' cboWhere1に値が選択されたときにcboWhere2に同じ値を設定する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboWhere1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The handler only delegates. Subclasses can override the copy rule without touching the
        ' event wiring.
        cboWhere1select2cbowhere2()
    End Sub
    ''' <summary>
    ''' cboWhere1に値が選択されたときにcboWhere2に同じ値を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub cboWhere1select2cbowhere2()
        ' The partner is filled only while it is empty, so a value the user already entered is
        ' kept. For example, picking "A" in cboWhere1 with cboWhere2 blank sets cboWhere2 to "A",
        ' but if cboWhere2 holds "C" it stays "C". The pairs 3/4, 5/6, 7/8 and 9/10 below follow
        ' the same rule.
        If cboWhere2.Text = "" Then
            cboWhere2.Text = cboWhere1.Text
        End If
    End Sub
    ''' <summary>
    ''' cboWhere3に値が選択されたときにcboWhere4に同じ値を設定する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboWhere3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboWhere3select2cbowhere4()
    End Sub
    ''' <summary>
    ''' cboWhere3に値が選択されたときにcboWhere4に同じ値を設定する
    ''' </summary>
    Public Overridable Sub cboWhere3select2cbowhere4()
        If cboWhere4.Text = "" Then
            cboWhere4.Text = cboWhere3.Text
        End If
    End Sub
    ''' <summary>
    ''' cboWhere5に値が選択されたときにcboWhere6に同じ値を設定する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboWhere5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboWhere5select2cbowhere6()
    End Sub
    ''' <summary>
    ''' cboWhere5に値が選択されたときにcboWhere6に同じ値を設定する
    ''' </summary>
    Public Overridable Sub cboWhere5select2cbowhere6()
        If cboWhere6.Text = "" Then
            cboWhere6.Text = cboWhere5.Text
        End If
    End Sub
    ''' <summary>
    ''' cboWhere7に値が選択されたときにcboWhere8に同じ値を設定する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboWhere7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboWhere7select2cbowhere8()
    End Sub
    ''' <summary>
    ''' cboWhere7に値が選択されたときにcboWhere8に同じ値を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub cboWhere7select2cbowhere8()
        If cboWhere8.Text = "" Then
            cboWhere8.Text = cboWhere7.Text
        End If
    End Sub
    ''' <summary>
    ''' cboWhere9に値が選択されたときにcboWhere10に同じ値を設定する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboWhere9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        cboWhere9select2cbowhere10()
    End Sub
    ''' <summary>
    ''' cboWhere9に値が選択されたときにcboWhere10に同じ値を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub cboWhere9select2cbowhere10()
        If cboWhere10.Text = "" Then
            cboWhere10.Text = cboWhere9.Text
        End If
    End Sub

    ''' <summary>
    ''' 出力帳票関連付け
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub setWhereComboBox(ByVal strRadioName As String)

        Try

            ' Handlers are detached before the clearing and refilling below. If an exception
            ' occurs before the end, they stay detached until the next successful call.
            setcboWhereEvent(False)

            cboWhere1.Items.Clear()
            cboWhere2.Items.Clear()
            cboWhere3.Items.Clear()
            cboWhere4.Items.Clear()
            cboWhere5.Items.Clear()
            cboWhere6.Items.Clear()
            cboWhere7.Items.Clear()
            cboWhere8.Items.Clear()
            cboWhere9.Items.Clear()
            cboWhere10.Items.Clear()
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
            ' Every where control, both groups and the data radios are configured from the section
            ' named by strRadioName. ReportChange passes the report type here, not a radio name.
            ' The And labels and the item loading below depend on the Visible values these calls
            ' leave behind.
            scr.setSimpleObjectProperty(lblWhere1.Name, strRadioName, lblWhere1)
            scr.setSimpleObjectProperty(lblWhere2.Name, strRadioName, lblWhere2)
            scr.setSimpleObjectProperty(lblWhere3.Name, strRadioName, lblWhere3)
            scr.setSimpleObjectProperty(lblWhere4.Name, strRadioName, lblWhere4)
            scr.setSimpleObjectProperty(lblWhere5.Name, strRadioName, lblWhere5)

            scr.setSimpleObjectProperty(cboWhere1.Name, strRadioName, cboWhere1)
            scr.setSimpleObjectProperty(cboWhere2.Name, strRadioName, cboWhere2)
            scr.setSimpleObjectProperty(cboWhere3.Name, strRadioName, cboWhere3)
            scr.setSimpleObjectProperty(cboWhere4.Name, strRadioName, cboWhere4)
            scr.setSimpleObjectProperty(cboWhere5.Name, strRadioName, cboWhere5)
            scr.setSimpleObjectProperty(cboWhere6.Name, strRadioName, cboWhere6)
            scr.setSimpleObjectProperty(cboWhere7.Name, strRadioName, cboWhere7)
            scr.setSimpleObjectProperty(cboWhere8.Name, strRadioName, cboWhere8)
            scr.setSimpleObjectProperty(cboWhere9.Name, strRadioName, cboWhere9)
            scr.setSimpleObjectProperty(cboWhere10.Name, strRadioName, cboWhere10)

            scr.setSimpleObjectProperty(txtWhere1.Name, strRadioName, txtWhere1)
            scr.setSimpleObjectProperty(txtWhere2.Name, strRadioName, txtWhere2)
            scr.setSimpleObjectProperty(txtWhere3.Name, strRadioName, txtWhere3)
            scr.setSimpleObjectProperty(txtWhere4.Name, strRadioName, txtWhere4)
            scr.setSimpleObjectProperty(txtWhere5.Name, strRadioName, txtWhere5)
            scr.setSimpleObjectProperty(txtWhere6.Name, strRadioName, txtWhere6)
            scr.setSimpleObjectProperty(txtWhere7.Name, strRadioName, txtWhere7)
            scr.setSimpleObjectProperty(txtWhere8.Name, strRadioName, txtWhere8)
            scr.setSimpleObjectProperty(txtWhere9.Name, strRadioName, txtWhere9)
            scr.setSimpleObjectProperty(txtWhere10.Name, strRadioName, txtWhere10)

            scr.setSimpleObjectProperty(grpWhere.Name, strRadioName, grpWhere)

            scr.setSimpleObjectProperty(rdoNew.Name, strRadioName, rdoNew)
            scr.setSimpleObjectProperty(rdoRe.Name, strRadioName, rdoRe)
            scr.setSimpleObjectProperty(rdoAll.Name, strRadioName, rdoAll)
            scr.setSimpleObjectProperty(grpData.Name, strRadioName, grpData)
            ' The And label of a pair is shown when its second input, either combo or text box, is
            ' visible, meaning the condition is a range. Visible returns the effective state,
            ' which is also False while the form or a containing group is hidden, so the result
            ' depends on when this method runs.
            If cboWhere2.Visible Or txtWhere2.Visible Then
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
            ' Only the first combo of each pair is loaded from the definition. Its items are then
            ' copied one by one into the second combo, so both ends of a range offer the same
            ' list.
            If cboWhere1.Visible Then
                scr.setComboBoxItem(strRadioName, cboWhere1, Nothing)
                ' When TextMode is 2, the list is sorted with MySorted(1) before it is copied, so
                ' the partner combo receives the sorted order.
                If cboWhere1.TextMode = 2 Then
                    cboWhere1.MySorted(1)
                End If
                If cboWhere2.Visible Then
                    For i As Integer = 0 To cboWhere1.Items.Count - 1
                        cboWhere2.Items.Add(cboWhere1.Items(i))
                    Next
                End If
            End If

            If cboWhere3.Visible Then
                scr.setComboBoxItem(strRadioName, cboWhere3, Nothing)
                If cboWhere3.TextMode = 2 Then
                    cboWhere3.MySorted(1)
                End If
                If cboWhere4.Visible Then
                    For i As Integer = 0 To cboWhere3.Items.Count - 1
                        cboWhere4.Items.Add(cboWhere3.Items(i))
                    Next
                End If
            End If
            If cboWhere5.Visible Then
                scr.setComboBoxItem(strRadioName, cboWhere5, Nothing)
                If cboWhere5.TextMode = 2 Then
                    cboWhere5.MySorted(1)
                End If
                If cboWhere6.Visible Then
                    For i As Integer = 0 To cboWhere5.Items.Count - 1
                        cboWhere6.Items.Add(cboWhere5.Items(i))
                    Next
                End If
            End If
            If cboWhere7.Visible Then
                scr.setComboBoxItem(strRadioName, cboWhere7, Nothing)
                If cboWhere7.TextMode = 2 Then
                    cboWhere7.MySorted(1)
                End If
                If cboWhere8.Visible Then
                    For i As Integer = 0 To cboWhere7.Items.Count - 1
                        cboWhere8.Items.Add(cboWhere7.Items(i))
                    Next
                End If
            End If
            If cboWhere9.Visible Then
                scr.setComboBoxItem(strRadioName, cboWhere9, Nothing)
                If cboWhere9.TextMode = 2 Then
                    cboWhere9.MySorted(1)
                End If
                If cboWhere10.Visible Then
                    For i As Integer = 0 To cboWhere9.Items.Count - 1
                        cboWhere10.Items.Add(cboWhere9.Items(i))
                    Next
                End If
            End If
            ' Handlers are reattached only after every list is loaded, so that user selections
            ' resume copying from first to second combo.
            setcboWhereEvent(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub

    ''' <summary>
    ''' 帳票変更処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdoRpt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoRpt1.CheckedChanged, rdoRpt2.CheckedChanged, rdoRpt3.CheckedChanged, rdoRpt4.CheckedChanged, rdoRpt5.CheckedChanged

        Try
            ' CheckedChanged fires for the radio losing its check as well as the one gaining it.
            ' Exiting on the unchecked one means the work runs once per switch.
            If Not CType(sender, RadioButton).Checked Then Exit Sub
            ' ReportChange looks up the ID and status again from this same name, so it overwrites
            ' the values assigned below with identical ones.
            strSelectRadioName = CType(sender, RadioButton).Name
            scr.getExtraValue(strSelectRadioName & c_TYPE)
            SelectReportID = scr.getExtraValue(strSelectRadioName & c_ID)
            SelectReportStatusColumn = scr.getExtraValue(strSelectRadioName & c_STATUS)
            '選択帳票変更作業
            ReportChange()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub

    ''' <summary>
    ''' 選択帳票変更作業
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ReportChange()

        Dim strNewReportType As String

        Try
            strNewReportType = scr.getExtraValue(strSelectRadioName & c_TYPE)
            SelectReportID = scr.getExtraValue(strSelectRadioName & c_ID)
            SelectReportStatusColumn = scr.getExtraValue(strSelectRadioName & c_STATUS)
            ' The ID and status column are updated on every switch, but the where inputs are
            ' rebuilt only when the type changes. For example, moving from rdoRpt1 (type "A") to
            ' rdoRpt2 (type "A") keeps the entered conditions, while moving to rdoRpt3 (type "B")
            ' clears them and reloads them for "B".
            If SelectReportType = strNewReportType Then Exit Sub
            SelectReportType = strNewReportType
            ' SelectReportType is assigned before the rebuild. If the rebuild fails, choosing a
            ' report of the same type will not retry it.
            setWhereComboBox(SelectReportType)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub

    ''' <summary>
    ''' 終了ボタンをクリックされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlToolBar_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        ' Close runs OnClosing and then, unless the close is cancelled, OnClosed.
        Me.Close()

    End Sub

    ''' <summary>
    ''' 画面が閉じられた時の処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        ' The base class runs first so that Closing handlers can cancel. A cancelled close writes
        ' no end history and leaves the controls untouched.
        MyBase.OnClosing(e)
        If e.Cancel Then Exit Sub
        '操作履歴(画面終了)
        Info.setProcHistory(DISPLAY_NAME, "画面終了", 0)

        ' Leave handling on all twenty where inputs is switched off only after the cancel check.
        ' If the close is cancelled, the handling stays active.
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

    ''' <summary>
    ''' 画面が閉じた後の処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        MyBase.OnClosed(e)

        ' The form disposes itself once it has closed, so the same instance cannot be shown again.
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' ボタンが押された時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Try
            ' The form is disabled while output runs so that no second click or report switch can
            ' happen mid-print. The clicked button's index selects the output: 0 for printer, 1
            ' for preview, and any other index produces nothing.
            Me.Enabled = False
            '印刷・プレビュー
            outPint(ctlToolBar.Buttons.IndexOf(e.Button))
            ' Re-enabling depends on outPint returning normally. outPint catches its own
            ' exceptions.
            Me.Enabled = True
        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & ControlChars.CrLf & ex.Message _
                  & ControlChars.CrLf & ex.StackTrace, _
                   MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 印刷
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub outPint(ByVal intType As Integer)

        ' Each click uses a fresh print object and runs the steps in order: initPrint,
        ' makePrintDataSet, the empty check, makeXsdDs, then output. Any step that fails shows its
        ' own message and ends the click. For example, SelectReportID "rpt01" is initialised as
        ' "RPT01". If SelectReportID is Nothing, ToUpper throws and the error lands in the Catch
        ' below.
        Try
            'クラスの宣言
            Dim printClass As New clsPrintOutProc(Info)

            '初期化処理
            If Not printClass.initPrint(SelectReportID.ToUpper) Then
                MsgBox("印刷処理に失敗しました" & ControlChars.CrLf & printClass.ERR_MSG)
                Exit Sub
            End If

            If Not makePrintDataSet(printClass) Then
                Exit Sub
            End If

            ' Zero rows in the first table stop the click here with an information message, before
            ' the xsd conversion and before any printing.
            If ParentDs.Tables(0).Rows.Count = 0 Then
                MsgBox("該当データは存在しません", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            '■SQL実行結果のDataSetより、xsdのDataSet作成
            If Not makeXsdDs(printClass) Then
                Exit Sub
            End If

            ' The first argument chooses between printer (False) and preview (True). The second
            ' argument is True in both cases.
            Select Case intType
                Case 0
                    'プリンタへ出力
                    printClass.startPrintOut(False, True)
                Case 1
                    'プレビューへ出力
                    printClass.startPrintOut(True, True)
            End Select
            ' The print object is released and a collection is forced only when output completes.
            ' The early exits above skip this step.
            printClass = Nothing
            System.GC.Collect()
        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & ControlChars.CrLf & ex.Message _
                 & ControlChars.CrLf & ex.StackTrace, _
                  MsgBoxStyle.Exclamation, DISPLAY_NAME)

        End Try

    End Sub

    ''' <summary>
    ''' クエリー実施対象データ作成
    ''' </summary>
    ''' <param name="printProc">ワークテーブル操作クラス</param>
    ''' <returns>True:成功　False:失敗</returns>
    ''' <remarks></remarks>
    Public Overridable Function makePrintDataSet(ByRef printProc As clsPrintOutProc) As Boolean

        Try
            ' makeSQLWhere takes this table ByRef and replaces it with a new instance, so the
            ' table it fills is the one that reaches getDBdata.
            Dim htWhere As New WeldeVio.IT2EXHashTable

            'Where条件作成
            If Not makeSQLWhere(htWhere) Then
                makePrintDataSet = False
                Exit Function
            End If

            'データ取得
            If Not printProc.getDBdata(ParentDs, True, True, htWhere) Then
                ' When getDBdata returns False, its ERR_MSG is shown and the print click stops.
                MsgBox("印刷処理に失敗しました" & ControlChars.CrLf & printProc.ERR_MSG)
                makePrintDataSet = False
                Exit Function
            End If
            makePrintDataSet = True
        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & ControlChars.CrLf & ex.Message _
                    & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, DISPLAY_NAME)
            makePrintDataSet = False
        End Try
    End Function

    ''' <summary>
    ''' xsd用DataSet作成
    ''' </summary>
    ''' <param name="printProc">ワークテーブル操作クラス</param>
    ''' <returns>True:成功　False:失敗</returns>
    ''' <remarks></remarks>
    Public Overridable Function makeXsdDs(ByRef printProc As clsPrintOutProc) As Boolean

        Try
            ' Must run after makePrintDataSet, because it converts the ParentDs filled there into
            ' the print class's xsd dataset.
            If Not printProc.setXsdDsFromSimgleDs(ParentDs) Then
                MsgBox("印刷処理に失敗しました" & ControlChars.CrLf & printProc.ERR_MSG)
                makeXsdDs = False
                Exit Function
            End If
            makeXsdDs = True
        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & ControlChars.CrLf & ex.Message _
                    & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, DISPLAY_NAME)
            makeXsdDs = False
        End Try
    End Function

    ''' <summary>
    ''' Where条件作成
    ''' </summary>
    ''' <param name="WHash">作成した値を返すHashTable</param>
    ''' <returns>True:成功　False:失敗</returns>
    ''' <remarks>印刷処理の時のみ使用する</remarks>
    Public Overridable Function makeSQLWhere(ByRef WHash As WeldeVio.IT2EXHashTable) As Boolean

        Try
            ' Any table passed in is replaced, so the caller always receives only the conditions
            ' built below.
            WHash = New WeldeVio.IT2EXHashTable

            ' Each of the five pairs follows the same order of precedence: text boxes before
            ' combos, and a from/to pair before a single input. Only the visibility of the first
            ' input decides whether a pair contributes at all. For example, txtWhere1 visible with
            ' txtWhere2 hidden adds a single text condition and ignores combos 1 and 2. If
            ' txtWhere1 and cboWhere1 are both hidden, a visible second input adds nothing. Both
            ' ends use SelectReportType as their section.
            If txtWhere1.Visible And txtWhere2.Visible Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere1, SelectReportType, txtWhere2, SelectReportType, WHash)
            ElseIf txtWhere1.Visible And Not txtWhere2.Visible Then
                scr.setDBWhereHashWithTextBox(txtWhere1, SelectReportType, WHash, "")
            ElseIf cboWhere1.Visible And cboWhere2.Visible Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere1, SelectReportType, cboWhere2, SelectReportType, WHash)
            ElseIf cboWhere1.Visible And Not cboWhere2.Visible Then
                scr.setDBWhereHashWithComboBox(cboWhere1, SelectReportType, WHash, "")
            End If

            If txtWhere3.Visible And txtWhere4.Visible Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere3, SelectReportType, txtWhere4, SelectReportType, WHash)
            ElseIf txtWhere3.Visible And Not txtWhere4.Visible Then
                scr.setDBWhereHashWithTextBox(txtWhere3, SelectReportType, WHash, "")
            ElseIf cboWhere3.Visible And cboWhere4.Visible Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere3, SelectReportType, cboWhere4, SelectReportType, WHash)
            ElseIf cboWhere3.Visible And Not cboWhere4.Visible Then
                scr.setDBWhereHashWithComboBox(cboWhere3, SelectReportType, WHash, "")
            End If

            If txtWhere5.Visible And txtWhere6.Visible Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere5, SelectReportType, txtWhere6, SelectReportType, WHash)
            ElseIf txtWhere5.Visible And Not txtWhere6.Visible Then
                scr.setDBWhereHashWithTextBox(txtWhere5, SelectReportType, WHash, "")
            ElseIf cboWhere5.Visible And cboWhere6.Visible Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere5, SelectReportType, cboWhere6, SelectReportType, WHash)
            ElseIf cboWhere5.Visible And Not cboWhere6.Visible Then
                scr.setDBWhereHashWithComboBox(cboWhere5, SelectReportType, WHash, "")
            End If

            If txtWhere7.Visible And txtWhere8.Visible Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere7, SelectReportType, txtWhere8, SelectReportType, WHash)
            ElseIf txtWhere7.Visible And Not txtWhere8.Visible Then
                scr.setDBWhereHashWithTextBox(txtWhere7, SelectReportType, WHash, "")
            ElseIf cboWhere7.Visible And cboWhere8.Visible Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere7, SelectReportType, cboWhere8, SelectReportType, WHash)
            ElseIf cboWhere7.Visible And Not cboWhere8.Visible Then
                scr.setDBWhereHashWithComboBox(cboWhere7, SelectReportType, WHash, "")
            End If

            If txtWhere9.Visible And txtWhere10.Visible Then
                scr.setDBWhereHashWithTextBoxFromTo(txtWhere9, SelectReportType, txtWhere10, SelectReportType, WHash)
            ElseIf txtWhere9.Visible And Not txtWhere10.Visible Then
                scr.setDBWhereHashWithTextBox(txtWhere9, SelectReportType, WHash, "")
            ElseIf cboWhere9.Visible And cboWhere10.Visible Then
                scr.setDBWhereHashWithComboBoxFromTo(cboWhere9, SelectReportType, cboWhere10, SelectReportType, WHash)
            ElseIf cboWhere9.Visible And Not cboWhere10.Visible Then
                scr.setDBWhereHashWithComboBox(cboWhere9, SelectReportType, WHash, "")
            End If

            ' Returns True even when no pair contributed, in which case WHash is left empty.
            Return True
        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 対象のカラムにデータが存在するかどうかチェック
    '''  　「False」や、空白でない時
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function checkScrColumn(ByVal strValue As String) As Boolean
        Try
            ' "FALSE" in any letter case and an empty string both return False, and any other text
            ' returns True. For example, "false" gives False and "0" gives True. A Nothing value
            ' makes ToUpper throw, which the Catch turns into False.
            If strValue.ToUpper = "FALSE" Then Return False
            If strValue = String.Empty Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
