' Lets the user edit one settings record for the current vendor and chain codes: receive and send
' codes, an application folder path and line options. The record is stored in the shared
' configuration data under the name held in c_XmlNM. OnLoad loads the screen configuration and
' counts the stored records into intXML, and LP_InitForm then copies the matching row onto the
' controls. Saving from the toolbar or from btnFILE runs LP_DataCheckProc first, and only then
' LP_DataSaveProc. That method updates or appends the row, writes the file and drops the in-memory
' table, so intXML must be reread before the data is used again. OnClosed drops both loaded
' configurations and logs the end of the screen.
Imports System.IO

Partial Public Class ClsITF012
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared object that gives access to the configuration reader (p_ITZ09E), the control and
    ''' message helpers (p_ITZ09C), the history writer (p_ITZ09F) and the current chain and vendor
    ''' codes.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z         'ClsITZ99Zクラス
    Public ITF099 As ITFP.ClsITF099         'ClsITF099クラス

    ''' <summary>
    ''' Holds -1 until the settings table has been read successfully, and the row count of that
    ''' table afterwards. LP_DataSaveProc treats -1 as "no table exists yet" and creates one.
    ''' </summary>
    Private intXML As Integer = -1          'XMLファイルのレコード数
    ''' <summary>
    ''' Name used both as the configuration file key and as the DataTable name inside p_dsModConf.
    ''' </summary>
    Private c_XmlNM As String = "CFJCA"     '設定ファイル名

    ''' <summary>
    ''' Standalone constructor: it builds its own ITZ99Z and ITF099 instead of sharing a caller's.
    ''' bolSysKbn is passed without being assigned, so it keeps the Boolean default of False.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化が InitializeComponent() 呼び出しの後で必要です。
        Dim bolSysKbn As Boolean
        ITZ99Z = New ITZP.ClsITZ99Z(bolSysKbn)
        ITF099 = New ClsITF099
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Constructor for callers that already hold these objects. The form reuses them, so the chain
    ''' and vendor codes and the loaded configuration are shared with the caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化が InitializeComponent() 呼び出しの後で必要です。
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' OnLoad fills intXML before LP_InitForm runs, because LP_InitForm relies on intXML to know
    ''' whether a settings table is present.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim ITZ09E As ITZP.ClsITZ09E                    'コンフィグ情報クラス
        ITZ09E = ITZ99Z.p_ITZ09E

        'ｺﾝﾌｨｸﾞﾌｧｲﾙの読込に失敗した場合
        If ITZ09E.GetConfFile("ITFP", "ITF01", "CLSITF012") = False Then
            ' When the screen's own configuration cannot be read, the form closes before any
            ' controls are filled. intXML stays -1 in that case.
            Me.Close()
            MyBase.Dispose()
            Exit Sub
        End If

        ' Applies the form properties stored in the CLSITF012 table of the configuration just
        ' loaded.
        ITZ09E.SetFrmProp(Me.Name, Me, ITZ09E.p_dsModConf.Tables("CLSITF012"))

        ' Clears only the local reference. The With block below works on the same p_ITZ09E object
        ' through ITZ99Z.
        ITZ09E = Nothing

        ' When the settings file cannot be read, intXML keeps -1. The screen then opens with
        ' defaults, and a first save creates the table.
        With ITZ99Z.p_ITZ09E
            If .GetConfFile("", "", c_XmlNM) = True Then
                '設定ファイル数カウント
                intXML = .p_dsModConf.Tables(c_XmlNM).Rows.Count
            End If
        End With

        '初期処理
        LP_InitForm()

        ' Logs the screen start, tagged with the current chain and vendor code and name. OnClosed
        ' writes the matching end entry.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        '*******************************************************
        'フォームを閉じる処理（オーバーライド関数）
        '           IN：なし
        '           OUT：なし
        '*******************************************************
    End Sub

    ''' <summary>
    ''' Dropping both loaded configurations here means the next opening of this screen reads them
    ''' from the files again.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '設定ファイルから画面設定復元をする場合に、保存されている情報を削除する
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF01", "CLSITF012")
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''' <summary>
    ''' Both toolbars are routed here. The first Select splits them by the control name of the
    ''' sender. The exit toolbar closes the form right away, while the main toolbar falls through to
    ''' the button index check.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick, ctlToolBar.ButtonClick
        '*******************************************************
        'ToolBarメニュー押下処理
        '           IN：なし
        '           OUT：なし
        '*******************************************************
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
                Exit Sub
            Case "ctlToolBar"
            Case Else
                Exit Sub
        End Select

        ' Button index 0 resets the screen from the loaded data. Index 1 checks the input, asks
        ' for confirmation, saves and closes. Any other index does nothing.
        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
            Case 0
                '初期処理
                LP_InitForm()
            Case 1
                ' When any field fails the check, nothing is saved. LP_DataCheckProc has already
                ' highlighted the failing fields.
                If LP_DataCheckProc() = False Then
                    Exit Sub
                End If
                Dim intRet As Integer
                intRet = ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", Me.Text)
                If intRet = MsgBoxResult.Yes Then
                    '保存処理
                    Call LP_DataSaveProc()
                    ' The form closes only after a confirmed save. Answering anything other than
                    ' Yes leaves the form open with its edits.
                    Me.Close()
                End If
        End Select
    End Sub

    '初期処理
    Private Sub LP_InitForm()

        '項目強調表示をリセット
        Dim ctl As Control
        ' Only controls whose names begin with "txt" are cleared and un-highlighted. Radio buttons
        ' and labels in the groups are left alone, and their defaults are set explicitly below.
        For Each ctl In grp_RCV.Controls
            If Mid(ctl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctl)
                ctl.Text = String.Empty
            End If
        Next
        For Each ctl In grp_SND.Controls
            If Mid(ctl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctl)
                ctl.Text = String.Empty
            End If
        Next

        ' Every control is reset to its default first. A row that is found then overwrites those
        ' defaults, and a row value no case matches keeps the default. For example,
        ' CF012_LINESPEED = "5" leaves rdo_LINESPEED_0 checked.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_APP_PATH)
        txt_APP_PATH.Text = String.Empty
        rdo_AUTO_0.Checked = True
        rdo_COM1.Checked = True
        rdo_CON1.Checked = True
        rdo_DAL0.Checked = True
        rdo_LINE0.Checked = True
        rdo_LINESPEED_0.Checked = True
        rdo_PORT1.Checked = True
        num_LOCAL_NO.ValueText = 0

        '設定ファイル情報チェック
        If intXML <> -1 Then
            '一覧設定
            Dim intCnt As Integer
            ' Scans the rows for the first one whose CF012_TRI_CD equals the current vendor code
            ' and whose CF012_SYA_CD equals the current chain code. When intXML is 0 or no row
            ' matches, the loop ends with the screen still at its defaults.
            For intCnt = 0 To intXML - 1
                With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
                    ' Or evaluates both comparisons. A row is skipped when either code differs, so
                    ' only a row matching both codes is loaded.
                    If .Rows(intCnt).Item("CF012_TRI_CD") <> ITZ99Z.p_strVenderCD _
                        Or .Rows(intCnt).Item("CF012_SYA_CD") <> ITZ99Z.p_strChainCD Then
                        Continue For
                    End If
                    txt_APP_PATH.Text = .Rows(intCnt).Item("CF012_APP_PATH")
                    txt_CENTERCODE_RCV.Text = .Rows(intCnt).Item("CF012_CENTERCODE_RCV")
                    txt_CUSTOMERCODE_RCV.Text = .Rows(intCnt).Item("CF012_CUSTOMERCODE_RCV")
                    txt_PASSWORD_RCV.Text = .Rows(intCnt).Item("CF012_PASSWORD_RCV")
                    txt_CENTERCODE_SND.Text = .Rows(intCnt).Item("CF012_CENTERCODE_SND")
                    txt_CUSTOMERCODE_SND.Text = .Rows(intCnt).Item("CF012_CUSTOMERCODE_SND")
                    txt_PASSWORD_SND.Text = .Rows(intCnt).Item("CF012_PASSWORD_SND")
                    ' The values are compared as text. LP_DataSaveProc writes numbers such as 0 or
                    ' 2, but a table built with Columns.Add(name) has String columns, so they are
                    ' stored as "0" and "2".
                    Select Case .Rows(intCnt).Item("CF012_COM_NO")
                        Case "COM1"
                            rdo_COM1.Checked = True
                        Case "COM2"
                            rdo_COM2.Checked = True
                        Case "COM3"
                            rdo_COM3.Checked = True
                        Case "COM4"
                            rdo_COM4.Checked = True
                    End Select
                    Select Case .Rows(intCnt).Item("CF012_LINE_TYPE")
                        Case "0"
                            rdo_LINE0.Checked = True
                        Case "1"
                            rdo_LINE1.Checked = True
                        Case "2"
                            rdo_LINE2.Checked = True
                        Case "3"
                            rdo_LINE3.Checked = True
                    End Select

                    Select Case .Rows(intCnt).Item("CF012_PORT_NO")
                        Case "1"
                            rdo_PORT1.Checked = True
                        Case "2"
                            rdo_PORT2.Checked = True
                    End Select

                    Select Case .Rows(intCnt).Item("CF012_LINESPEED")
                        Case "0"
                            rdo_LINESPEED_0.Checked = True
                        Case "2"
                            rdo_LINESPEED_2.Checked = True
                        Case "3"
                            rdo_LINESPEED_3.Checked = True
                        Case "6"
                            rdo_LINESPEED_6.Checked = True
                    End Select

                    ' Any value other than "1" selects rdo_DAL0, so an empty or unexpected value
                    ' falls back to 0. CON_DEV and AUTO_DIAL below work the same way, with "2" and
                    ' "1" as their only non-default values.
                    If .Rows(intCnt).Item("CF012_DAL_KBN") = "1" Then
                        rdo_DAL1.Checked = True
                    Else
                        rdo_DAL0.Checked = True
                    End If

                    If .Rows(intCnt).Item("CF012_CON_DEV") = "2" Then
                        rdo_CON2.Checked = True
                    Else
                        rdo_CON1.Checked = True
                    End If

                    If .Rows(intCnt).Item("CF012_AUTO_DIAL") = "1" Then
                        rdo_AUTO_1.Checked = True
                    Else
                        rdo_AUTO_0.Checked = True
                    End If
                    num_LOCAL_NO.Text = .Rows(intCnt).Item("CF012_LOCAL_NO")
                    ' Stops after the first matching row, so any later duplicate for the same
                    ' codes is never shown.
                    Exit For
                End With
            Next
        End If

    End Sub

    ''' <summary>
    ''' Shows the folder dialog and copies its strDir into the path box, whatever the dialog
    ''' returned.
    ''' </summary>
    Private Sub lnk_APP_PATH_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_APP_PATH.LinkClicked
        'ブラウザダイアログ表示
        Dim frmDIALOG As New ITZP.ClsITZ015
        Call frmDIALOG.ShowDialog()

        txt_APP_PATH.Text = frmDIALOG.strDir
        frmDIALOG.Dispose()
    End Sub

    ''' <summary>
    ''' Updates the row matching the current vendor and chain codes when one exists, and appends a
    ''' new row otherwise. It then accepts the changes, writes the file and drops the in-memory
    ''' data.
    ''' </summary>
    Private Function LP_DataSaveProc() As Boolean
        '*******************************************************
        'データ書込処理（設定ファイル XML 保存）
        '   IN： なし
        '   OUT：処理成否（True．処理成功 False．処理失敗）
        '*******************************************************
        Dim rowCSV As DataRow               '設定ファイル行クラス
        Dim tblCSV As DataTable             '設定ファイルテーブルクラス
        Dim intCnt As Integer
        Dim blnUpd As Boolean = False       'update or insert(true.update  false.insert)

        '保存データ用ロウを設定する
        '更新か追加かの判断
        With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
            ' When intXML is -1 or 0, this loop runs no iterations and blnUpd stays False, so a
            ' new row is added below.
            For intCnt = 0 To intXML - 1
                If .Rows(intCnt).Item("CF012_TRI_CD") <> ITZ99Z.p_strVenderCD _
                    Or .Rows(intCnt).Item("CF012_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    Continue For
                End If
                ' Text fields are stored with leading and trailing spaces trimmed, the same way
                ' they are for a new row.
                .Rows(intCnt).Item("CF012_APP_PATH") = Trim(txt_APP_PATH.Text)
                .Rows(intCnt).Item("CF012_CENTERCODE_RCV") = Trim(txt_CENTERCODE_RCV.Text)
                .Rows(intCnt).Item("CF012_CUSTOMERCODE_RCV") = Trim(txt_CUSTOMERCODE_RCV.Text)
                .Rows(intCnt).Item("CF012_PASSWORD_RCV") = Trim(txt_PASSWORD_RCV.Text)
                .Rows(intCnt).Item("CF012_CENTERCODE_SND") = Trim(txt_CENTERCODE_SND.Text)
                .Rows(intCnt).Item("CF012_CUSTOMERCODE_SND") = Trim(txt_CUSTOMERCODE_SND.Text)
                .Rows(intCnt).Item("CF012_PASSWORD_SND") = Trim(txt_PASSWORD_SND.Text)
                Select Case True
                    Case rdo_COM1.Checked
                        .Rows(intCnt).Item("CF012_COM_NO") = "COM1"
                    Case rdo_COM2.Checked
                        .Rows(intCnt).Item("CF012_COM_NO") = "COM2"
                    Case rdo_COM3.Checked
                        .Rows(intCnt).Item("CF012_COM_NO") = "COM3"
                    Case rdo_COM4.Checked
                        .Rows(intCnt).Item("CF012_COM_NO") = "COM4"
                End Select
                Select Case True
                    Case rdo_LINE0.Checked
                        ' The numeric codes written here are read back as text by LP_InitForm. For
                        ' example, LINE_TYPE 2 is stored as "2" in a String column and matches
                        ' Case "2" when the screen is loaded again.
                        .Rows(intCnt).Item("CF012_LINE_TYPE") = 0
                    Case rdo_LINE1.Checked
                        .Rows(intCnt).Item("CF012_LINE_TYPE") = 1
                    Case rdo_LINE2.Checked
                        .Rows(intCnt).Item("CF012_LINE_TYPE") = 2
                    Case rdo_LINE3.Checked
                        .Rows(intCnt).Item("CF012_LINE_TYPE") = 3
                End Select
                Select Case True
                    Case rdo_PORT1.Checked
                        .Rows(intCnt).Item("CF012_PORT_NO") = 1
                    Case rdo_PORT2.Checked
                        .Rows(intCnt).Item("CF012_PORT_NO") = 2
                End Select

                Select Case True
                    Case rdo_LINESPEED_0.Checked
                        .Rows(intCnt).Item("CF012_LINESPEED") = 0
                    Case rdo_LINESPEED_2.Checked
                        .Rows(intCnt).Item("CF012_LINESPEED") = 2
                    Case rdo_LINESPEED_3.Checked
                        .Rows(intCnt).Item("CF012_LINESPEED") = 3
                    Case rdo_LINESPEED_6.Checked
                        .Rows(intCnt).Item("CF012_LINESPEED") = 6
                End Select
                If rdo_DAL0.Checked = True Then
                    .Rows(intCnt).Item("CF012_DAL_KBN") = 0
                Else
                    .Rows(intCnt).Item("CF012_DAL_KBN") = 1
                End If
                If rdo_CON1.Checked = True Then
                    .Rows(intCnt).Item("CF012_CON_DEV") = 1
                Else
                    .Rows(intCnt).Item("CF012_CON_DEV") = 2
                End If
                If rdo_AUTO_0.Checked = True Then
                    .Rows(intCnt).Item("CF012_AUTO_DIAL") = 0
                Else
                    .Rows(intCnt).Item("CF012_AUTO_DIAL") = 1
                End If
                .Rows(intCnt).Item("CF012_LOCAL_NO") = num_LOCAL_NO.Text
                ' Marks that the existing row was updated. Exit For then leaves any later
                ' duplicates unchanged.
                blnUpd = True
                Exit For
            Next
        End With

        ' With no table loaded, the table is created with the same column names LP_InitForm reads.
        ' Columns added by name alone are String columns.
        If intXML = -1 Then
            tblCSV = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(c_XmlNM)
            With tblCSV
                .Columns.Add("CF012_SYA_CD")
                .Columns.Add("CF012_TRI_CD")
                .Columns.Add("CF012_APP_PATH")
                .Columns.Add("CF012_CENTERCODE_RCV")
                .Columns.Add("CF012_CUSTOMERCODE_RCV")
                .Columns.Add("CF012_PASSWORD_RCV")
                .Columns.Add("CF012_CENTERCODE_SND")
                .Columns.Add("CF012_CUSTOMERCODE_SND")
                .Columns.Add("CF012_PASSWORD_SND")
                .Columns.Add("CF012_COM_NO")
                .Columns.Add("CF012_LINE_TYPE")
                .Columns.Add("CF012_PORT_NO")
                .Columns.Add("CF012_LINESPEED")
                .Columns.Add("CF012_DAL_KBN")
                .Columns.Add("CF012_CON_DEV")
                .Columns.Add("CF012_AUTO_DIAL")
                .Columns.Add("CF012_LOCAL_NO")
            End With
        Else
            tblCSV = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
        End If

        ' The new row carries the chain and vendor codes, so LP_InitForm finds it on the next load
        ' for the same codes.
        If blnUpd = False Then
            rowCSV = tblCSV.NewRow
            rowCSV.Item("CF012_SYA_CD") = ITZ99Z.p_strChainCD
            rowCSV.Item("CF012_TRI_CD") = ITZ99Z.p_strVenderCD
            rowCSV.Item("CF012_APP_PATH") = Trim(txt_APP_PATH.Text)
            rowCSV.Item("CF012_CENTERCODE_RCV") = Trim(txt_CENTERCODE_RCV.Text)
            rowCSV.Item("CF012_CUSTOMERCODE_RCV") = Trim(txt_CUSTOMERCODE_RCV.Text)
            rowCSV.Item("CF012_PASSWORD_RCV") = Trim(txt_PASSWORD_RCV.Text)
            rowCSV.Item("CF012_CENTERCODE_SND") = Trim(txt_CENTERCODE_SND.Text)
            rowCSV.Item("CF012_CUSTOMERCODE_SND") = Trim(txt_CUSTOMERCODE_SND.Text)
            rowCSV.Item("CF012_PASSWORD_SND") = Trim(txt_PASSWORD_SND.Text)
            Select Case True
                Case rdo_COM1.Checked
                    rowCSV.Item("CF012_COM_NO") = "COM1"
                Case rdo_COM2.Checked
                    rowCSV.Item("CF012_COM_NO") = "COM2"
                Case rdo_COM3.Checked
                    rowCSV.Item("CF012_COM_NO") = "COM3"
                Case rdo_COM4.Checked
                    rowCSV.Item("CF012_COM_NO") = "COM4"
            End Select
            Select Case True
                Case rdo_LINE0.Checked
                    rowCSV.Item("CF012_LINE_TYPE") = 0
                Case rdo_LINE1.Checked
                    rowCSV.Item("CF012_LINE_TYPE") = 1
                Case rdo_LINE2.Checked
                    rowCSV.Item("CF012_LINE_TYPE") = 2
                Case rdo_LINE3.Checked
                    rowCSV.Item("CF012_LINE_TYPE") = 3
            End Select
            Select Case True
                Case rdo_PORT1.Checked
                    rowCSV.Item("CF012_PORT_NO") = 1
                Case rdo_PORT2.Checked
                    rowCSV.Item("CF012_PORT_NO") = 2
            End Select

            Select Case True
                Case rdo_LINESPEED_0.Checked
                    rowCSV.Item("CF012_LINESPEED") = 0
                Case rdo_LINESPEED_2.Checked
                    rowCSV.Item("CF012_LINESPEED") = 2
                Case rdo_LINESPEED_3.Checked
                    rowCSV.Item("CF012_LINESPEED") = 3
                Case rdo_LINESPEED_6.Checked
                    rowCSV.Item("CF012_LINESPEED") = 6
            End Select
            If rdo_DAL0.Checked = True Then
                rowCSV.Item("CF012_DAL_KBN") = 0
            Else
                rowCSV.Item("CF012_DAL_KBN") = 1
            End If
            If rdo_CON1.Checked = True Then
                rowCSV.Item("CF012_CON_DEV") = 1
            Else
                rowCSV.Item("CF012_CON_DEV") = 2
            End If
            If rdo_AUTO_0.Checked = True Then
                rowCSV.Item("CF012_AUTO_DIAL") = 0
            Else
                rowCSV.Item("CF012_AUTO_DIAL") = 1
            End If
            rowCSV.Item("CF012_LOCAL_NO") = num_LOCAL_NO.Text

            ' The radio-button mapping for the new row must stay in step with the update branch
            ' above and with the Case values in LP_InitForm.
            tblCSV.Rows.Add(rowCSV)
        End If

        'CSVﾌｧｲﾙ書込
        tblCSV.AcceptChanges()

        '設定ファイルを保存する
        ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)

        ' リストの内容を削除する
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)
        ' After the drop and clear, intXML no longer reflects any loaded data. A caller that keeps
        ' the form open must reread the file, as btnFILE_Click does.
        tblCSV.Clear()

        ' Every path that reaches this line returns True, and the callers ignore the result.
        Return True

    End Function

    ''' <summary>
    ''' Clears the earlier highlights, then checks the path and the six receive and send text boxes.
    ''' Each failing control gets its message in Tag and is added to colError, and the collection is
    ''' highlighted in one call. The result is True only when colError is empty.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean
        '*******************************************************
        'データチェック処理
        ' IN ： なし
        ' OUT：処理成否（True．出力対象あり False．出力対象なし）
        '*******************************************************

        Dim colError As New Collection
        Dim ctl As Control

        '項目強調表示をリセット
        For Each ctl In grp_RCV.Controls
            If Mid(ctl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctl)
            End If
        Next
        For Each ctl In grp_SND.Controls
            If Mid(ctl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctl)
            End If
        Next

        ' The path is checked in two steps. An empty box gets the "enter a path" message, and a
        ' non-empty path that Directory.Exists rejects gets the "does not exist" message. A
        ' control is added at most once.
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_APP_PATH) = False Then
            txt_APP_PATH.Tag = "アプリ格納パスを入力して下さい"
            colError.Add(txt_APP_PATH)
        Else
            If Directory.Exists(txt_APP_PATH.Text) = False Then
                txt_APP_PATH.Tag = "入力されたパスは実在しません"
                colError.Add(txt_APP_PATH)
            End If
        End If

        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_CENTERCODE_RCV) = False Then
            txt_CENTERCODE_RCV.Tag = "受信センターコードを入力して下さい"
            colError.Add(txt_CENTERCODE_RCV)
        End If
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_CUSTOMERCODE_RCV) = False Then
            txt_CUSTOMERCODE_RCV.Tag = "受信ステーションコードを入力して下さい"
            colError.Add(txt_CUSTOMERCODE_RCV)
        End If
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_PASSWORD_RCV) = False Then
            txt_PASSWORD_RCV.Tag = "受信識別子を入力して下さい"
            colError.Add(txt_PASSWORD_RCV)
        End If
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_CENTERCODE_SND) = False Then
            txt_CENTERCODE_SND.Tag = "送信センターコードを入力して下さい"
            colError.Add(txt_CENTERCODE_SND)
        End If
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_CUSTOMERCODE_SND) = False Then
            txt_CUSTOMERCODE_SND.Tag = "送信ステーションコードを入力して下さい"
            colError.Add(txt_CUSTOMERCODE_SND)
        End If
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_PASSWORD_SND) = False Then
            txt_PASSWORD_SND.Tag = "送信識別子を入力して下さい"
            colError.Add(txt_PASSWORD_SND)
        End If
        ' エラーコントロールカラーリング処理
        ITZ99Z.p_ITZ09C.SetCtlError(colError)

        ' A single failing field is enough to return False, and the caller then skips the save.
        If colError.Count <> 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    'ファイル情報設定押下
    Private Sub btnFILE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFILE.Click

        'データチェック処理
        If LP_DataCheckProc() = False Then
            ' Invalid input stops here, before the save and before the file settings screen opens.
            Exit Sub
        End If

        '設定ファイルを保存する
        LP_DataSaveProc()

        Dim frmITF019 As Form
        ' The file settings screen shares this form's ITZ99Z and ITF099 and receives 2 as its
        ' third argument. The settings are saved first, so that screen can read them from the
        ' file.
        frmITF019 = New ITFP.ClsITF019(ITZ99Z, ITF099, 2)
        frmITF019.ShowDialog()
        ' LP_DataSaveProc dropped the table, so it is read again here. This keeps intXML and the
        ' row data valid for later saves or resets while the form stays open.
        frmITF019.Dispose()

        'ファイル情報設定画面で門出していたデータを反映するために再読込
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlNM) = True Then
            '設定ファイル数カウント
            intXML = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Count
        End If
    End Sub

End Class
