'------------------------------------------------------------------------------
'   Header        :  ClsITF014
'   機能          :  ROS3/CF連携設定
'   備考          :  ITFP/bin
'------------------------------------------------------------------------------
Imports ITZP
Imports ITYP

''' <summary>
''' Edits one settings record per chain and vendor code in the CFROS3 table that ITZ99Z.p_ITZ09E
''' loads into p_dsModConf: ROS3 paths, URL, IDs, password, TCP timer, agent address and port, own
''' IP, browser and debug flag. OnLoad loads the form configuration and CFROS3, keeps the row count
''' in intXML, fills both combos and calls LP_InitForm to show the matching record. The toolbar and
''' the file button run LP_DataCheckProc before LP_DataSaveProc, which updates or appends the
''' record, writes it with PutConfFile and drops it from memory. btnFILE_Click therefore reloads
''' CFROS3 after its child dialog closes.
''' </summary>
Public Class ClsITF014

#Region " ｺﾝｽﾄラクタ "

    ''' <summary>
    ''' ｺﾝｽﾄラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Builds new ITZ99Z and ITF099 instances, so the form works on objects of its own rather
        ' than ones handed over by a caller.
        MyBase.New()

        'この呼び出しはデザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        ITZ99Z = New ClsITZ99Z(False)
        ITF099 = New ClsITF099
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    ''' <summary>
    ''' ｺﾝｽﾄラクタ
    ''' </summary>
    ''' <param name="paraITZ99Z"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        ' Takes the caller's ITZ99Z and ITF099 objects, so chain, vendor and configuration state
        ' come from the same objects the caller uses.
        MyBase.New()

        'この呼び出しはデザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

#End Region

#Region " メンバ定義 "

    ''' <summary>
    ''' Name of the configuration table and file holding the settings records; the same name is used
    ''' to load, write and drop them.
    ''' </summary>
    Dim c_XmlNM As String = "CFROS3"

    Public ITZ99Z As ClsITZ99Z
    Public ITF099 As ClsITF099
    ''' <summary>
    ''' Row count of the CFROS3 table; it stays -1 when the table could not be loaded, which makes
    ''' LP_InitForm leave the screen blank and LP_DataSaveProc create the table.
    ''' </summary>
    Dim intXML As Integer = -1
    ''' <summary>
    ''' Separator between Key2 and Value in the debug combo entries, so key d and value X give the
    ''' entry "d:X".
    ''' </summary>
    Dim c_strSep As String = ":"

#End Region

#Region " 初期処理 "

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim wItems As DataRow()
        Dim wText As String
        Dim i As Integer

        ' Both loads go through p_ITZ09E, whose p_dsModConf then holds the ClsITF014 table used
        ' for the combos and the CFROS3 table with the records.
        With ITZ99Z.p_ITZ09E
            '設定情報を取得する
            If Not .GetConfFile("ITFP", "ITF01", "ClsITF014") Then
                ' Without the form configuration the combos cannot be filled, so the form closes
                ' and disposes itself before anything else runs.
                Me.Close()
                MyBase.Dispose()
                Exit Sub
            End If

            '非オープン共通：設定ファイル取得(CLIENTフレームの情報も取得)
            .SetFrmProp(
                Me.Name,
                Me,
                .p_dsModConf.Tables("ClsITF014")
            )

            ' A failed load of CFROS3 is not treated as an error: intXML stays -1, the screen
            ' starts empty and the table is created on save.
            If Not .GetConfFile("", "", c_XmlNM) Then
            Else
                intXML = .p_dsModConf.Tables(c_XmlNM).Rows.Count
            End If
        End With

        ''ブラウザコンボボックス作成
        cbo_browser.Items.Clear()
        ' The blank first entry makes index 0 mean nothing chosen; the stored browser code 1 to 4
        ' is used directly as the combo index, so the CF014_BROWSER rows sorted by Key2 ascending
        ' have to line up with those codes.
        cbo_browser.Items.Add(Space(2))
        wItems = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF014").Select(
        "KUBUN = 'CFZROS3' and Key1 = 'CF014_BROWSER'", "Key2 ASC")
        For i = wItems.GetLowerBound(0) To wItems.GetUpperBound(0)
            wText = wItems(i).Item("Value")
            cbo_browser.Items.Add(wText)
        Next

        ''デバッグフラグコンボボックス作成
        cbo_debug.Items.Clear()
        ' Entries follow the blank in Key2 descending order; LP_InitForm and LP_DataSaveProc treat
        ' index 2 as debug flag d and index 1 as the other value, so the configured keys have to
        ' sort that way.
        cbo_debug.Items.Add(Space(2))
        wItems = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF014").Select(
        "KUBUN = 'CFZROS3' and Key1 = 'CF014_DEBUG'", "Key2 DESC")
        For i = wItems.GetLowerBound(0) To wItems.GetUpperBound(0)
            wText = wItems(i).Item("Key2")
            wText += c_strSep
            wText &= wItems(i).Item("Value")

            cbo_debug.Items.Add(wText)
        Next

        '画面初期化処理
        LP_InitForm()

        '操作ログ出力
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM,
        ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    'フォームクローズ
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Drops the form and CFROS3 configuration loaded in OnLoad, or reloaded by btnFILE_Click,
        ' before the end of the screen is logged.
        Call ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF01", "ClsITF014")
        Call ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        Call ITZ99Z.p_ITZ09F.WriteOPHistory(
            2,
            ITZ99Z.p_strChainCD,
             ITZ99Z.p_strChainNM,
             ITZ99Z.p_strVenderCD,
             ITZ99Z.p_strVenderNM,
             ITZ99Z.p_ITZ09C.GetFormName(Me),
             ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了"
         )
    End Sub

#End Region

#Region " ToolBarイベント "

    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        ' Both toolbars share this handler, so the sender's control name tells the exit toolbar
        ' from the main one.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"
                ' Button 0 clears and redisplays the stored record; button 1 validates, asks for
                ' confirmation with message box type 94, and saves and closes only on Yes.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0 : Call LP_InitForm()
                    Case 1 :
                        ' LP_DataCheckProc has already marked the failing controls, so nothing is
                        ' asked or saved.
                        If Not LP_DataCheckProc() Then
                            Exit Sub
                        End If

                        Select Case ITZ99Z.p_ITZ09C.ShowMsgBox(
                            94,
                            "画面内容を設定ファイルに保存します。宜しいですか",
                            Me.Text
                        )
                            Case MsgBoxResult.Yes
                                Call LP_DataSaveProc()
                                Me.Close()

                        End Select

                End Select
        End Select
    End Sub
#End Region

#Region " 画面制御 "

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LP_InitForm()

        Dim strBrowser As String
        Dim strDebug As String

        '画面クリア
        Dim objControl As System.Windows.Forms.Control
        ' Only controls whose names start with txt, cbo or num are cleared; num controls get 0
        ' instead of empty text.
        For Each objControl In ctlPanel.Controls
            If Mid(objControl.Name, 1, 3) = "txt" Or
               Mid(objControl.Name, 1, 3) = "cbo" Then

                ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
                objControl.Text = String.Empty

            ElseIf Mid(objControl.Name, 1, 3) = "num" Then

                ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
                objControl.Text = CStr(0)

            End If
        Next

        ' With no loaded table there is nothing to display, so the screen stays cleared.
        If intXML = -1 Then
            Exit Sub
        End If

        ''設定データを画面に反映する
        For i As Integer = 0 To intXML - 1
            ' Looks for the row whose CF014_SYA_CD and CF014_TRI_CD equal the current chain and
            ' vendor codes. Each non-matching row copies URL, agent IP, agent port, own IP,
            ' browser and debug flag from row 0, so with no match those first-row values remain as
            ' defaults while the other fields stay cleared.
            With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
                If .Rows(i).Item("CF014_TRI_CD") <> ITZ99Z.p_strVenderCD _
                Or .Rows(i).Item("CF014_SYA_CD") <> ITZ99Z.p_strChainCD Then

                    txt_URL.Text = .Rows(0).Item("CF014_URL")
                    txt_AgentIP.Text = .Rows(0).Item("CF014_AGENTIP")
                    txt_AgentPort.Text = .Rows(0).Item("CF014_AGENTPORT")
                    txt_MyIP.Text = .Rows(0).Item("CF014_MYIP")
                    strBrowser = .Rows(0).Item("CF014_BROWSER")
                    strDebug = .Rows(0).Item("CF014_DEBUG")

                Else

                    ''各フィールドセット
                    txt_ROS3_PATH.Text = .Rows(i).Item("CF014_ROS3APP_PATH")
                    txt_ROS3_teigi.Text = .Rows(i).Item("CF014_ROS3_teigi")
                    txt_URL.Text = .Rows(i).Item("CF014_URL")
                    txt_GROUP_ID.Text = .Rows(i).Item("CF014_GROUP_ID")
                    txt_USER_ID.Text = .Rows(i).Item("CF014_USER_ID")
                    txt_ROS_PASS.Text = .Rows(i).Item("CF014_ROSPASS")
                    num_TCP_TIME.Text = .Rows(i).Item("CF014_TCPTIME")
                    txt_AgentIP.Text = .Rows(i).Item("CF014_AGENTIP")
                    txt_AgentPort.Text = .Rows(i).Item("CF014_AGENTPORT")
                    txt_MyIP.Text = .Rows(i).Item("CF014_MYIP")
                    strBrowser = .Rows(i).Item("CF014_BROWSER")
                    strDebug = .Rows(i).Item("CF014_DEBUG")

                    ' Stops at the first matching row, so a later row for the same chain and
                    ' vendor is never shown.
                    Exit For
                End If
            End With
        Next

        ' Debug flag d selects combo index 2; any other value selects index 1.
        If strDebug = "d" Then
            cbo_debug.SelectedIndex = 2
        Else
            cbo_debug.SelectedIndex = 1
        End If

        ' The stored browser code string is converted to the index, so "3" selects the third entry
        ' after the blank.
        cbo_browser.SelectedIndex = strBrowser

    End Sub

    ''' <summary>
    ''' ファイル参照リンクラベルのクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lnk_ROS3_APP_PATH_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_ROS3_APP_PATH.LinkClicked

        ' The dialog's strDir is copied into the path box however the dialog was closed.
        Dim DiagFolder As New ClsITZ015
        DiagFolder.ShowDialog()
        Me.txt_ROS3_PATH.Text = DiagFolder.strDir
        DiagFolder.Dispose()

    End Sub

    ''' <summary>
    ''' ファイル参照リンクラベルのクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                Handles lnk_ROS3_teigi_PATH.Click

        Dim strPath As String = ""
        If Trim(txt_ROS3_teigi.Text) <> "" Then
            ' Starts the dialog in the folder of the typed definition file, if one is typed.
            strPath = System.IO.Path.GetDirectoryName(Trim(txt_ROS3_teigi.Text))
        End If

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strPath, "")
        ctlDlg.Filter = "設定ファイル (*.conf)|*.conf|すべてのファイル (*.*)|*.*"
        ctlDlg.FilterIndex = 1
        ' RestoreDirectory puts the process's current folder back after the dialog closes.
        ctlDlg.RestoreDirectory = True

        If ctlDlg.ShowDialog() = DialogResult.OK Then
            Me.txt_ROS3_teigi.Text = ctlDlg.FileName
        End If

    End Sub

    ''' <summary>
    ''' データ保存処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function LP_DataSaveProc() As Boolean

        Dim objRow As DataRow, objTBL As DataTable
        Dim i As Integer
        Dim chkFlg As Boolean = False

        ' Updates only the first row for the current chain and vendor codes; rows for other codes
        ' are left as they are.
        With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_xmlNM)
            For i = 0 To intXML - 1
                If .Rows(i).Item("CF014_TRI_CD") <> ITZ99Z.p_strVenderCD _
                Or .Rows(i).Item("CF014_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    Continue For
                Else
                    '***********************************************
                    '*** テーブル更新                             ***
                    '***********************************************
                    .Rows(i).Item("CF014_ROS3APP_PATH") = Trim(txt_ROS3_PATH.Text)
                    .Rows(i).Item("CF014_ROS3_teigi") = Trim(txt_ROS3_teigi.Text)
                    .Rows(i).Item("CF014_URL") = Trim(txt_URL.Text)
                    .Rows(i).Item("CF014_GROUP_ID") = Trim(txt_GROUP_ID.Text)
                    .Rows(i).Item("CF014_USER_ID") = Trim(txt_USER_ID.Text)
                    .Rows(i).Item("CF014_ROSPASS") = Trim(txt_ROS_PASS.Text)
                    .Rows(i).Item("CF014_TCPTIME") = Trim(num_TCP_TIME.Text)
                    .Rows(i).Item("CF014_AGENTIP") = Trim(txt_AgentIP.Text)
                    .Rows(i).Item("CF014_AGENTPORT") = Trim(txt_AgentPort.Text)
                    .Rows(i).Item("CF014_MYIP") = Trim(txt_MyIP.Text)

                    ' Browser index 1 to 4 is stored as the matching digit; index 0 leaves the
                    ' column unchanged.
                    Select Case cbo_browser.SelectedIndex
                        Case 1
                            .Rows(i).Item("CF014_BROWSER") = "1"
                        Case 2
                            .Rows(i).Item("CF014_BROWSER") = "2"
                        Case 3
                            .Rows(i).Item("CF014_BROWSER") = "3"
                        Case 4
                            .Rows(i).Item("CF014_BROWSER") = "4"
                    End Select

                    'デバッグフラグコンボボックス
                    Select Case cbo_debug.SelectedIndex
                        ' Index 2 stores d; index 1, or any other index, stores e.
                        Case 2
                            .Rows(i).Item("CF014_DEBUG") = "d"
                            Exit Select
                        Case Else
                            .Rows(i).Item("CF014_DEBUG") = "e"
                    End Select
                    ' Records that an existing row was updated, so no new row is appended below.
                    chkFlg = True
                    Exit For
                End If
            Next

            ' When the load in OnLoad failed, the CFROS3 table is created here with all fourteen
            ' columns before the new row is added.
            If intXML = -1 Then
                objTBL = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(c_xmlNM)
                With objTBL
                    .Columns.Add("CF014_SYA_CD")
                    .Columns.Add("CF014_TRI_CD")
                    .Columns.Add("CF014_ROS3APP_PATH")
                    .Columns.Add("CF014_ROS3_teigi")
                    .Columns.Add("CF014_URL")
                    .Columns.Add("CF014_GROUP_ID")
                    .Columns.Add("CF014_USER_ID")
                    .Columns.Add("CF014_ROSPASS")
                    .Columns.Add("CF014_BROWSER")
                    .Columns.Add("CF014_TCPTIME")
                    .Columns.Add("CF014_DEBUG")
                    .Columns.Add("CF014_AGENTIP")
                    .Columns.Add("CF014_AGENTPORT")
                    .Columns.Add("CF014_MYIP")
                End With
            Else
                objTBL = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_xmlNM)
            End If

            ' No row matched, or the table is new: a row keyed by the current chain and vendor
            ' codes is built from the same screen values.
            If chkFlg = False Then

                objRow = objTBL.NewRow()
                objRow.Item("CF014_SYA_CD") = ITZ99Z.p_strChainCD
                objRow.Item("CF014_TRI_CD") = ITZ99Z.p_strVenderCD
                objRow.Item("CF014_ROS3APP_PATH") = Trim(txt_ROS3_PATH.Text)
                objRow.Item("CF014_ROS3_teigi") = Trim(txt_ROS3_teigi.Text)
                objRow.Item("CF014_URL") = Trim(txt_URL.Text)
                objRow.Item("CF014_GROUP_ID") = Trim(txt_GROUP_ID.Text)
                objRow.Item("CF014_USER_ID") = Trim(txt_USER_ID.Text)
                objRow.Item("CF014_ROSPASS") = Trim(txt_ROS_PASS.Text)
                objRow.Item("CF014_TCPTIME") = Trim(num_TCP_TIME.Text)
                objRow.Item("CF014_AGENTIP") = Trim(txt_AgentIP.Text)
                objRow.Item("CF014_AGENTPORT") = Trim(txt_AgentPort.Text)
                objRow.Item("CF014_MYIP") = Trim(txt_MyIP.Text)

                ' Same browser mapping as the update; with index 0 the new row's CF014_BROWSER
                ' stays unset.
                Select Case cbo_browser.SelectedIndex
                    Case 1
                        objRow.Item("CF014_BROWSER") = "1"
                    Case 2
                        objRow.Item("CF014_BROWSER") = "2"
                    Case 3
                        objRow.Item("CF014_BROWSER") = "3"
                    Case 4
                        objRow.Item("CF014_BROWSER") = "4"
                End Select

                'デバッグフラグコンボボックス
                Select Case cbo_debug.SelectedIndex
                    Case 2
                        objRow.Item("CF014_DEBUG") = "d"
                        Exit Select
                    Case Else
                        objRow.Item("CF014_DEBUG") = "e"
                End Select

                objTBL.Rows.Add(objRow)
            End If
        End With

        ' Commits the edits so the table holds no pending changes when it is written.
        objTBL.AcceptChanges()

        '*** 設定XMLファイルに書出す(ORG) ***
        Call ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)

        '*** 設定データ破棄 ***
        Call ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        ' After writing and dropping, the form no longer holds this data in memory; code that
        ' keeps the form open has to reload it, as btnFILE_Click does.
        objTBL.Clear()

        ' The function returns True on every path that reaches here; neither caller uses the
        ' result.
        LP_DataSaveProc = True

    End Function

    ''' <summary>
    ''' Marks every failing control with its message in Tag through SetCtlError and returns False if
    ''' any check failed.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean

        Dim objErrs As New Collection
        Dim objControl As System.Windows.Forms.Control
        Dim objECtl As ITZP.ClsITZ09C = ITZ99Z.p_ITZ09C

        '***********************************************
        '*** エラー項目色戻し                        ***
        '***********************************************
        For Each objControl In ctlPanel.Controls
            ' Clears earlier error marks on all input controls before the new check.
            If Mid(objControl.Name, 1, 3) = "txt" Or
               Mid(objControl.Name, 1, 3) = "cbo" Or
               Mid(objControl.Name, 1, 3) = "num" Then
                objECtl.ReleaseCtlError(objControl)
            End If
        Next

        '***********************************************
        '*** 入力項目Nullチェック                     ***
        '***********************************************
        If Not objECtl.TextInputCheck(txt_ROS3_PATH) Then
            txt_ROS3_PATH.Tag = "ROS3アプリインストールパスを入力して下さい"
            objErrs.Add(txt_ROS3_PATH)
        Else
            ' Existence is checked only for a nonempty path, so each control gets at most one
            ' message.
            If Not System.IO.Directory.Exists(txt_ROS3_PATH.Text) Then
                txt_ROS3_PATH.Tag = "入力されたパスは実在しません"
                objErrs.Add(txt_ROS3_PATH)
            End If
        End If

        If Not objECtl.TextInputCheck(txt_ROS3_teigi) Then
            txt_ROS3_teigi.Tag = "ROS3クライアント定義ファイルパスを入力して下さい"
            objErrs.Add(txt_ROS3_teigi)
        Else
            If Not System.IO.File.Exists(txt_ROS3_teigi.Text) Then
                txt_ROS3_teigi.Tag = "入力された定義ファイルは実在しません"
                objErrs.Add(txt_ROS3_teigi)
            End If
        End If

        ' Only these fields are required; URL, agent IP, agent port and own IP are not checked.
        If Not objECtl.TextInputCheck(txt_GROUP_ID) Then
            txt_GROUP_ID.Tag = "グループＩＤを入力して下さい"
            objErrs.Add(txt_GROUP_ID)
        End If

        If Not objECtl.TextInputCheck(txt_USER_ID) Then
            txt_USER_ID.Tag = "ユーザＩＤを入力して下さい"
            objErrs.Add(txt_USER_ID)
        End If

        If Not objECtl.TextInputCheck(txt_ROS_PASS) Then
            txt_ROS_PASS.Tag = "パスワードを入力して下さい"
            objErrs.Add(txt_ROS_PASS)
        End If

        If Not objECtl.TextInputCheck(num_TCP_TIME) Then
            num_TCP_TIME.Tag = "ＴＣＰソケット監視タイマー値を入力して下さい"
            objErrs.Add(num_TCP_TIME)
        End If

        ' Index 0 is the blank entry added in OnLoad, so it counts as not selected.
        If Not cbo_browser.SelectedIndex > 0 Then
            cbo_browser.Tag = "使用するブラウザを選択して下さい"
            objErrs.Add(cbo_browser)
        End If

        If Not cbo_debug.SelectedIndex > 0 Then
            cbo_debug.Tag = "デバッグフラグを選択して下さい"
            objErrs.Add(cbo_debug)
        End If

        ' Called even when nothing failed, with an empty collection.
        objECtl.SetCtlError(objErrs)

        '***********************************************
        '*** エラー項目がある場合はここまで          ***
        '***********************************************
        If objErrs.Count <> 0 Then
            LP_DataCheckProc = False
            Exit Function

        Else
            LP_DataCheckProc = True
        End If

    End Function

#End Region

#Region " ファイル情報設定プログラム "

    ''' <summary>
    ''' ファイル情報設定ボタンのクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFILE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFILE.Click

        ' The screen is validated and saved before ClsITF019 opens with the shared objects, the
        ' value 4 and the trimmed definition file path.
        If Not LP_DataCheckProc() Then
            Exit Sub
        End If

        Call LP_DataSaveProc()

        Dim objFrm As Windows.Forms.Form
        objFrm = New ClsITF019(ITZ99Z, ITF099, 4, Trim(txt_ROS3_teigi.Text))
        objFrm.ShowDialog()
        objFrm.Dispose()

        ' Saving dropped the CFROS3 data, so it is loaded again and intXML refreshed; if the load
        ' fails, intXML keeps its old value.
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlNM) Then
            intXML = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Count
        End If

    End Sub

#End Region

End Class
