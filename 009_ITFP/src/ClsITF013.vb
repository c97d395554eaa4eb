' Shows and saves the communication settings that belong to the current vendor and chain, kept as
' rows of the table named by c_XmlNM in the shared p_dsModConf data set. OnLoad loads this form's
' configuration and the settings table, records the table's row count in intXML, then calls
' LP_InitForm to fill the controls from the matching row or from defaults. Saving always runs
' LP_DataCheckProc first and then LP_DataSaveProc, which updates or appends the row, writes the
' file and releases the table. btnFILE reloads the table after its save so that intXML stays in
' step. OnLoad and OnClosed write start and end entries to the operation history.
Option Strict Off
Option Explicit On
Public Class ClsITF013

    ''' <summary>
    ''' Used when the form runs alone: it creates its own helper ITZ99Z (constructed with False) and
    ''' a new ClsITF099, so nothing is shared with a caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期設定
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITF099 = New ClsITF099

        '共通コントロールの初期化
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Used when opened from another screen: the caller's ITZ99Z and ITF099 are kept, so login
    ''' codes, loaded configuration and the ITF099 object are shared with that screen.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraITF099 As ClsITF099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期設定
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099

        '共通コントロールの初期化
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

#Region "変数宣言"
    ''' <summary>
    ''' Supplies the chain and vendor codes that select the settings row, plus configuration loading
    ''' (p_ITZ09E), control error display (p_ITZ09C) and history logging (p_ITZ09F).
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z                             '各種チェックを呼び出す変数
    Public ITF099 As ClsITF099
    ''' <summary>
    ''' Either -1, meaning the settings table was not loaded, or its row count at the last load;
    ''' LP_InitForm and LP_DataSaveProc loop over rows 0 to intXML - 1, so -1 runs no iterations.
    ''' </summary>
    Private intXML As Integer = -1                              'XML変数登録件数
    ''' <summary>
    ''' Used as both the file name passed to GetConfFile, PutConfFile and DropConfData and the table
    ''' name inside p_dsModConf.
    ''' </summary>
    Private c_XmlNM As String = "CFZTCP"                        'XMLﾌｧｲﾙ名
    Private Const c_strSep As String = " ： "      　           'ラベルの区切り文字▼
#End Region

#Region "フォームロード処理"
    ''' <summary>
    ''' Order matters: the form configuration must load before SetFrmProp, and intXML must be set
    ''' before LP_InitForm reads it. If the settings file does not load, intXML stays -1 and
    ''' LP_InitForm shows defaults.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        'ユーザー情報カスタマイズ処理
        With ITZ99Z.p_ITZ09E
            'フォーム初期項目設定処理▼
            If .GetConfFile("ITFP", "ITF01", "CLSITF013") = False Then
                '初期処理情報の取得に失敗した場合、処理終了
                Me.Close()
                MyBase.Dispose()
                ' Leaves at once after closing so that LP_InitForm and the start log entry are not
                ' run on a form that failed to set up.
                Exit Sub
            Else
                ' Applies the loaded CLSITF013 configuration table to this form's properties.
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("CLSITF013"))
            End If
            'データセットからローカル変数への展開▼
            If .GetConfFile("", "", c_XmlNM) = True Then
                '一覧の設定があれば一覧形成。なければそのまま▼
                intXML = .p_dsModConf.Tables(c_XmlNM).Rows.Count
            End If
        End With

        '変数初期値設定処理▼
        Call LP_InitForm()

        '操作ログの書き込み(開始)▼
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                          ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                          ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                          ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub
#End Region

#Region "フォームクロース時処理"
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub
#End Region

#Region "フォームクロース後処理"
    ''' <summary>
    ''' Releases the two configuration tables loaded in OnLoad and writes the end entry, with the
    ''' same log code 2 and fields as the start entry.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        'フォーム初期項目設定処理▼
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF01", "CLSITF013")
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        '操作ログの書き込み(終了)▼
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                          ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                          ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                          ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub
#End Region

#Region "F01 ツールバー制御処理"

    ''' <summary>
    ''' One handler serves two toolbars and tells them apart by the control name of the sender. On
    ''' the in-form toolbar, button 0 resets the screen and button 1 saves; other buttons do
    ''' nothing.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                       Handles ctlToolBar_Exit.ButtonClick, _
                                               ctlToolBar.ButtonClick
        'ボタンの種類により処理を分岐▼
        Select Case DirectCast(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                'フォーム内ツールバー制御処理
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0
                        'リセット▼
                        Call LP_InitForm()
                    ' Save runs only if every input check passes and the user answers Yes;
                    ' otherwise the form stays open unchanged.
                    Case 1
                        '保存▼
                        '入力チェック処理
                        If LP_DataCheckProc() = False Then Exit Sub

                        '処理終了メッセージボックス表示▼
                        If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", Me.Text) = MsgBoxResult.Yes Then
                            '設定ファイルへのデータセット展開処理
                            Call LP_DataSaveProc()
                            ' The form closes after a save, so the in-memory table that
                            ' LP_DataSaveProc has cleared is not used again from this screen.
                            Me.Close()
                        End If
                End Select
        End Select
    End Sub
#End Region

#Region "画面初期化処理"
    ''' <summary>
    ''' Resets every control, then loads the first row whose vendor and chain codes both match the
    ''' logged-in codes and jumps to VALIDENT. With no table or no matching row, it falls through to
    ''' NOASGN and applies defaults instead.
    ''' </summary>
    Private Sub LP_InitForm()
        Dim intCnt As Integer
        '各コントロールを初期化する
        With ITZ99Z.p_ITZ09C
            For Each ctlWk As Control In ctlPanel.Controls
                ' Controls are chosen by name prefix inside ctlPanel: txt and cbo controls are
                ' emptied, num controls are set to 0, and each has its error mark removed first.
                If Mid(ctlWk.Name, 1, 3) = "txt" Or Mid(ctlWk.Name, 1, 3) = "cbo" Then
                    'コントロールエラー解除処理
                    .ReleaseCtlError(ctlWk)
                    ctlWk.Text = String.Empty
                ElseIf Mid(ctlWk.Name, 1, 3) = "num" Then
                    'コントロールエラー解除処理
                    .ReleaseCtlError(ctlWk)
                    ctlWk.Text = 0
                End If
            Next
        End With
        ' Base radio choices; for a loaded row these stay in effect for any option whose stored
        ' code matches neither of the values tested below.
        rdo_JIS.Checked = True
        rdo_HOST.Checked = True
        rdo_DAIAL.Checked = True
        rdo_TOON.Checked = True
        rdo_NOT_USED.Checked = True

        ' No settings table was loaded, so the search is skipped and defaults are applied.
        If intXML = -1 Then
            GoTo NOASGN
        End If

        '設定ファイルに登録されている始動はそれを表示する
        'XMLファイルの内容を表示する▼
        For intCnt = 0 To intXML - 1

            With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
                ' Rows are matched on both codes; a row for another vendor or another chain is
                ' passed over, and only the first match is shown.
                If .Rows(intCnt)("CF013_TRI_CD") <> ITZ99Z.p_strVenderCD Or _
                    .Rows(intCnt)("CF013_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    'スキップする
                    GoTo SKIP_INIT
                End If
                txt_APP_PATH.Text = CStr(.Rows(intCnt)("CF013_APP_PATH"))
                num_TOUT_CNT.ValueText = CDec(.Rows(intCnt)("CF013_TOUT_CNT"))
                txt_YOUR_ID.Text = CStr(.Rows(intCnt)("CF013_YOUR_ID"))
                txt_MY_ID.Text = CStr(.Rows(intCnt)("CF013_MY_ID"))
                txt_NINSHO.Text = CStr(.Rows(intCnt)("CF013_NINSHO"))
                txt_NINSHO_PAS.Text = CStr(.Rows(intCnt)("CF013_NINSHO_PASS"))
                txt_PPP_NAME.Text = CStr(.Rows(intCnt)("CF013_PPP_NAME"))
                txt_HOST_NAME.Text = CStr(.Rows(intCnt)("CF013_HOST_NAME"))
                txt_ZG_PASS.Text = CStr(.Rows(intCnt)("CF013_ZG_PASS"))
                Dim intStart As Integer
                Dim intLen As Integer
                ' Splits the stored dotted address into its four parts with InStr and Mid. For
                ' "aaa.bb.c.dd" the first "." is at 4, so intStart is 3 and the first part is
                ' "aaa".
                intStart = InStr(1, CStr(.Rows(intCnt)("CF013_IP_ADRS")), ".") - 1
                num_IP1.Text = Mid(CStr(.Rows(intCnt)("CF013_IP_ADRS")), 1, intStart)
                ' Second part: it starts after the first ".", at 5; the next "." is at 7, so
                ' intLen is 2 and the part is "bb".
                intStart = InStr(1, CStr(.Rows(intCnt)("CF013_IP_ADRS")), ".") + 1
                intLen = InStr(intStart, CStr(.Rows(intCnt)("CF013_IP_ADRS")), ".") - intStart
                num_IP2.Text = Mid(CStr(.Rows(intCnt)("CF013_IP_ADRS")), intStart, intLen)
                ' Third part: it starts at 8, the next "." is at 9, so intLen is 1 and the part is
                ' "c".
                intStart = InStr(intStart, CStr(.Rows(intCnt)("CF013_IP_ADRS")), ".") + 1
                intLen = InStr(intStart, CStr(.Rows(intCnt)("CF013_IP_ADRS")), ".") - intStart
                num_IP3.Text = Mid(CStr(.Rows(intCnt)("CF013_IP_ADRS")), intStart, intLen)
                ' Fourth part: it starts at 10 and intLen is 11 - 10 + 2 = 3; Mid stops at the end
                ' of the string, so the part is "dd".
                intStart = InStr(intStart, CStr(.Rows(intCnt)("CF013_IP_ADRS")), ".") + 1
                intLen = Len(.Rows(intCnt)("CF013_IP_ADRS")) - intStart + 2
                num_IP4.Text = Mid(CStr(.Rows(intCnt)("CF013_IP_ADRS")), intStart, intLen)

                ' The single-character codes map to radio buttons as they are written back in
                ' LP_DataSaveProc: J or E for the code type, and 0 or 1 for dial method, host name
                ' check, connection and line type.
                If .Rows(intCnt)("CF013_PASS_CODE") = "J" Then
                    rdo_JIS.Checked = True
                End If
                If .Rows(intCnt)("CF013_PASS_CODE") = "E" Then
                    rdo_EBCDIC.Checked = True
                End If
                If .Rows(intCnt)("CF013_PULSEDIAL") = "0" Then
                    rdo_TOON.Checked = True
                End If
                If .Rows(intCnt)("CF013_PULSEDIAL") = "1" Then
                    rdo_PALS.Checked = True
                End If
                If .Rows(intCnt)("CF013_CHK_HOST_NAME") = "0" Then
                    rdo_NOT_USED.Checked = True
                End If
                If .Rows(intCnt)("CF013_CHK_HOST_NAME") = "1" Then
                    rdo_USED.Checked = True
                End If
                If .Rows(intCnt)("CF013_CONNECT") = "0" Then
                    rdo_HOST.Checked = True
                End If
                If .Rows(intCnt)("CF013_CONNECT") = "1" Then
                    rdo_PASOKON.Checked = True
                End If
                If .Rows(intCnt)("CF013_LINE_TYPE") = "0" Then
                    rdo_DAIAL.Checked = True
                End If
                If .Rows(intCnt)("CF013_LINE_TYPE") = "1" Then
                    rdo_LAN.Checked = True
                End If
                num_LOCAL_NO.Text = CStr(.Rows(intCnt)("CF013_LOCAL_NO"))
                ' A matching row was shown, so the defaults below are skipped.
                GoTo VALIDENT
            End With

SKIP_INIT:
        Next

' Defaults for a vendor and chain with no saved row: timer 30, the fixed PPP name, EBCDIC, tone
' dial, host name check off, PC connection, dial-up line and local number 1.
NOASGN:
        'デフォルト値セット
        num_TOUT_CNT.ValueText = 30
        txt_PPP_NAME.Text = "全銀TCPIP"
        rdo_EBCDIC.Checked = True
        rdo_TOON.Checked = True
        rdo_NOT_USED.Checked = True
        rdo_PASOKON.Checked = True
        rdo_DAIAL.Checked = True
        num_LOCAL_NO.Text = 1

VALIDENT:
    End Sub
#End Region


#Region "アプリ格納パス ハイパーリンククリック"
    Private Sub lnk_APP_PATH_LinkClicked(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                                         Handles lnk_APP_PATH.LinkClicked
        ' Opens the folder selection dialog modally and copies its strDir into the path box
        ' without checking how the dialog was closed.
        Dim frmITZ015 As New ITZP.ClsITZ015
        frmITZ015.ShowDialog()

        '選択処理
        txt_APP_PATH.Text = frmITZ015.strDir

        'インスタンスの解放
        frmITZ015.Dispose()

        Exit Sub

    End Sub
#End Region

#Region "データセット作成処理"
    ''' <summary>
    ''' Updates the first row matching the current vendor and chain codes. If there is none, it
    ''' appends a new row, creating the table with its 18 columns first when none was loaded (intXML
    ''' = -1). It then writes the file, releases and clears the table, and always returns True.
    ''' </summary>
    Private Function LP_DataSaveProc() As Boolean
        Dim drwXML As DataRow
        Dim tblXML As DataTable
        Dim blnFind As Boolean = False
        Dim intCnt As Integer

        '入力内容をtblXMLに設定
        'XMLから読み込みメモリ中にテーブルがあれば
        'その上書き、なければ新規作成
        Dim tblWk As DataTable

        'テーブルの取得
        tblWk = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)

        ' When intXML is -1 this loop runs no iterations, so tblWk is never read even if no table
        ' exists.
        For intCnt = 0 To intXML - 1
            If tblWk.Rows(intCnt)("CF013_TRI_CD") <> ITZ99Z.p_strVenderCD Or _
                tblWk.Rows(intCnt)("CF013_SYA_CD") <> ITZ99Z.p_strChainCD Then
                'スキップする
                GoTo SKIP_INS
            End If
            ' All text values are trimmed before storing; the chain and vendor code columns of an
            ' existing row are left unchanged.
            tblWk.Rows(intCnt)("CF013_APP_PATH") = Trim(txt_APP_PATH.Text)
            tblWk.Rows(intCnt)("CF013_TOUT_CNT") = Trim(num_TOUT_CNT.Text)
            tblWk.Rows(intCnt)("CF013_YOUR_ID") = Trim(txt_YOUR_ID.Text)
            tblWk.Rows(intCnt)("CF013_MY_ID") = Trim(txt_MY_ID.Text)
            tblWk.Rows(intCnt)("CF013_NINSHO") = Trim(txt_NINSHO.Text)
            tblWk.Rows(intCnt)("CF013_NINSHO_PASS") = Trim(txt_NINSHO_PAS.Text)
            tblWk.Rows(intCnt)("CF013_PPP_NAME") = Trim(txt_PPP_NAME.Text)
            tblWk.Rows(intCnt)("CF013_HOST_NAME") = Trim(txt_HOST_NAME.Text)
            tblWk.Rows(intCnt)("CF013_ZG_PASS") = Trim(txt_ZG_PASS.Text)
            ' Rebuilds the dotted address from the four boxes, the reverse of the split in
            ' LP_InitForm.
            tblWk.Rows(intCnt)("CF013_IP_ADRS") = Trim(num_IP1.Text) & "." & Trim(num_IP2.Text) & "." & Trim(num_IP3.Text) & "." & Trim(num_IP4.Text)
            If rdo_JIS.Checked = True Then
                tblWk.Rows(intCnt)("CF013_PASS_CODE") = "J"
            End If
            If rdo_EBCDIC.Checked = True Then
                tblWk.Rows(intCnt)("CF013_PASS_CODE") = "E"
            End If
            If rdo_TOON.Checked = True Then
                tblWk.Rows(intCnt)("CF013_PULSEDIAL") = "0"
            End If
            If rdo_PALS.Checked = True Then
                tblWk.Rows(intCnt)("CF013_PULSEDIAL") = "1"
            End If
            If rdo_NOT_USED.Checked = True Then
                tblWk.Rows(intCnt)("CF013_CHK_HOST_NAME") = "0"
            End If
            If rdo_USED.Checked = True Then
                tblWk.Rows(intCnt)("CF013_CHK_HOST_NAME") = "1"
            End If
            If rdo_HOST.Checked = True Then
                tblWk.Rows(intCnt)("CF013_CONNECT") = "0"
            End If
            If rdo_PASOKON.Checked = True Then
                tblWk.Rows(intCnt)("CF013_CONNECT") = "1"
            End If
            If rdo_DAIAL.Checked = True Then
                tblWk.Rows(intCnt)("CF013_LINE_TYPE") = "0"
            End If
            If rdo_LAN.Checked = True Then
                tblWk.Rows(intCnt)("CF013_LINE_TYPE") = "1"
            End If
            ' Exit For ensures that only the first matching row is changed, which matches the row
            ' LP_InitForm shows.
            tblWk.Rows(intCnt)("CF013_LOCAL_NO") = num_LOCAL_NO.Text
            blnFind = True
            Exit For
SKIP_INS:
        Next

        ' The new columns are added without a type, so each holds strings.
        If intXML = -1 Then
            'XML用テーブルがないときは新規作成
            tblXML = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(c_XmlNM)
            tblXML.Columns.Add("CF013_SYA_CD")
            tblXML.Columns.Add("CF013_TRI_CD")
            tblXML.Columns.Add("CF013_APP_PATH")
            tblXML.Columns.Add("CF013_LINE_TYPE")
            tblXML.Columns.Add("CF013_YOUR_ID")
            tblXML.Columns.Add("CF013_MY_ID")
            tblXML.Columns.Add("CF013_PASS_CODE")
            tblXML.Columns.Add("CF013_ZG_PASS")
            tblXML.Columns.Add("CF013_CONNECT")
            tblXML.Columns.Add("CF013_TOUT_CNT")
            tblXML.Columns.Add("CF013_PPP_NAME")
            tblXML.Columns.Add("CF013_IP_ADRS")
            tblXML.Columns.Add("CF013_NINSHO")
            tblXML.Columns.Add("CF013_NINSHO_PASS")
            tblXML.Columns.Add("CF013_CHK_HOST_NAME")
            tblXML.Columns.Add("CF013_HOST_NAME")
            tblXML.Columns.Add("CF013_PULSEDIAL")
            tblXML.Columns.Add("CF013_LOCAL_NO")


        Else
            '対象テーブルの設定
            tblXML = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
        End If

        ' Reached when no row matched, including when the table was just created.
        If blnFind = False Then
            '行データの生成
            drwXML = tblXML.NewRow
            drwXML("CF013_SYA_CD") = ITZ99Z.p_strChainCD
            drwXML("CF013_TRI_CD") = ITZ99Z.p_strVenderCD
            drwXML("CF013_APP_PATH") = Trim(txt_APP_PATH.Text)
            drwXML("CF013_TOUT_CNT") = Trim(num_TOUT_CNT.Text)
            drwXML("CF013_YOUR_ID") = Trim(txt_YOUR_ID.Text)
            drwXML("CF013_MY_ID") = Trim(txt_MY_ID.Text)
            drwXML("CF013_NINSHO") = Trim(txt_NINSHO.Text)
            drwXML("CF013_NINSHO_PASS") = Trim(txt_NINSHO_PAS.Text)
            drwXML("CF013_PPP_NAME") = Trim(txt_PPP_NAME.Text)
            drwXML("CF013_HOST_NAME") = Trim(txt_HOST_NAME.Text)
            drwXML("CF013_ZG_PASS") = Trim(txt_ZG_PASS.Text)
            drwXML("CF013_IP_ADRS") = Trim(num_IP1.Text) & "." & Trim(num_IP2.Text) & "." & Trim(num_IP3.Text) & "." & Trim(num_IP4.Text)
            If rdo_JIS.Checked = True Then
                drwXML("CF013_PASS_CODE") = "J"
            End If
            If rdo_EBCDIC.Checked = True Then
                drwXML("CF013_PASS_CODE") = "E"
            End If
            If rdo_TOON.Checked = True Then
                drwXML("CF013_PULSEDIAL") = "0"
            End If
            If rdo_PALS.Checked = True Then
                drwXML("CF013_PULSEDIAL") = "1"
            End If
            If rdo_NOT_USED.Checked = True Then
                drwXML("CF013_CHK_HOST_NAME") = "0"
            End If
            If rdo_USED.Checked = True Then
                drwXML("CF013_CHK_HOST_NAME") = "1"
            End If
            If rdo_HOST.Checked = True Then
                drwXML("CF013_CONNECT") = "0"
            End If
            If rdo_PASOKON.Checked = True Then
                drwXML("CF013_CONNECT") = "1"
            End If
            If rdo_DAIAL.Checked = True Then
                drwXML("CF013_LINE_TYPE") = "0"
            End If
            If rdo_LAN.Checked = True Then
                drwXML("CF013_LINE_TYPE") = "1"
            End If
            ' The new row stores ValueText for the local number, while the update of an existing
            ' row stores Text.
            drwXML("CF013_LOCAL_NO") = num_LOCAL_NO.ValueText

            'テーブルへの追加
            tblXML.Rows.Add(drwXML)
        End If

        'メモリ上に保持されているテーブルの解放（後処理）
        tblWk = Nothing

        '変更履歴の確定
        tblXML.AcceptChanges()

        'テーブルの書き込み
        ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)

        'テーブルの解放
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        'テーブルのクリア
        tblXML.Clear()

        ' After PutConfFile the table is released and cleared, so intXML no longer describes rows
        ' in memory; btnFILE reloads the file for this reason.
        Return True
    End Function
#End Region

#Region "入力チェック処理"
    ''' <summary>
    ''' Collects every failing control with its message in Tag, marks them all through SetCtlError,
    ''' and returns False if any failed. Required fields depend on the options chosen: dial-up needs
    ''' the PPP name and login fields, and host name check on needs a host name; with it off, the
    ''' four address parts are needed instead.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean
        Dim colError As New Collection
        With ITZ99Z.p_ITZ09C
            For Each ctlWk As Control In ctlPanel.Controls
                ' Error marks are cleared first so that only failures from this run are shown.
                If Mid(ctlWk.Name, 1, 3) = "txt" Or Mid(ctlWk.Name, 1, 3) = "cbo" Or Mid(ctlWk.Name, 1, 3) = "num" Then
                    'コントロールエラー解除処理
                    .ReleaseCtlError(ctlWk)
                End If
            Next

            '　各コントロールの入力チェック
            'アプリ格納パス
            If .TextInputCheck(txt_APP_PATH) = False Then
                txt_APP_PATH.Tag = "アプリ格納パスを入力して下さい"
                colError.Add(txt_APP_PATH)
            Else
                '存在チェック
                ' The folder must exist at save time. A relative path resolves against the
                ' process's current directory.
                If System.IO.Directory.Exists(txt_APP_PATH.Text) = False Then
                    txt_APP_PATH.Tag = "入力されたパスは実在しません"
                    colError.Add(txt_APP_PATH)
                End If
            End If

            '無通信タイマ値
            If .TextInputCheck(num_TOUT_CNT) = False Then
                num_TOUT_CNT.Tag = "無通信タイマ値を入力して下さい"
                colError.Add(num_TOUT_CNT)
            End If

            '相手センター確認コード
            If .TextInputCheck(txt_YOUR_ID) = False Then
                txt_YOUR_ID.Tag = "相手センター確認コードを入力して下さい"
                colError.Add(txt_YOUR_ID)
            End If

            '当方センター確認コード
            If .TextInputCheck(txt_MY_ID) = False Then
                txt_MY_ID.Tag = "当方センター確認コードを入力して下さい"
                colError.Add(txt_MY_ID)
            End If

            '全銀パスワード
            If .TextInputCheck(txt_ZG_PASS) = False Then
                txt_ZG_PASS.Tag = "全銀パスワードを入力して下さい"
                colError.Add(txt_ZG_PASS)
            End If

            ' Dial-up name, login user and login password are checked only for a dial-up line; on
            ' LAN they may stay empty.
            If rdo_DAIAL.Checked = True Then
                'ダイヤルアップ名
                If .TextInputCheck(txt_PPP_NAME) = False Then
                    txt_PPP_NAME.Tag = "ダイヤルアップ名を入力して下さい"
                    colError.Add(txt_PPP_NAME)
                End If

                '認証ユーザ名
                If .TextInputCheck(txt_NINSHO) = False Then
                    txt_NINSHO.Tag = "認証ユーザ名を入力して下さい"
                    colError.Add(txt_NINSHO)
                End If

                '認証パスワード
                If .TextInputCheck(txt_NINSHO_PAS) = False Then
                    txt_NINSHO_PAS.Tag = "認証パスワードを入力して下さい"
                    colError.Add(txt_NINSHO_PAS)
                End If
            End If

            ' Only one host form is required: the host name when the check option is on, otherwise
            ' each of the four address parts must be entered and lie between 0 and 255 inclusive.
            If rdo_USED.Checked = True Then
                'ホスト名
                If .TextInputCheck(txt_HOST_NAME) = False Then
                    txt_HOST_NAME.Tag = "ホスト名を入力して下さい"
                    colError.Add(txt_HOST_NAME)
                End If
            Else
                'ホストIPアドレス
                If .TextInputCheck(num_IP1) = False Or _
                   num_IP1.ValueText < 0 Or num_IP1.ValueText > 255 Then
                    num_IP1.Tag = "ホストＩＰアドレスには0より大きく255以下を入力してください"
                    colError.Add(num_IP1)
                End If

                If .TextInputCheck(num_IP2) = False Or _
                   num_IP2.ValueText < 0 Or num_IP2.ValueText > 255 Then
                    num_IP2.Tag = "ホストＩＰアドレスには0より大きく255以下を入力してください"
                    colError.Add(num_IP2)
                End If

                If .TextInputCheck(num_IP3) = False Or _
                   num_IP3.ValueText < 0 Or num_IP3.ValueText > 255 Then
                    num_IP3.Tag = "ホストＩＰアドレスには0より大きく255以下を入力してください"
                    colError.Add(num_IP3)
                End If

                If .TextInputCheck(num_IP4) = False Or _
                   num_IP4.ValueText < 0 Or num_IP4.ValueText > 255 Then
                    num_IP4.Tag = "ホストＩＰアドレスには0より大きく255以下を入力してください"
                    colError.Add(num_IP4)
                End If
            End If

            'エラーカラーセット部　呼び出し
            .SetCtlError(colError)

            'エラーがある場合、終了
            If colError.Count <> 0 Then Return False
        End With


        Return True
    End Function
#End Region

#Region "ファイル情報設定処理(STEP4)"
    ''' <summary>
    ''' Validates and saves before opening the next step, so the ClsITF019 dialog sees the current
    ''' settings already on file.
    ''' </summary>
    Private Sub btnFILE_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnFILE.Click
        Dim frmITF019 As ClsITF019
        '入力チェック処理
        If LP_DataCheckProc() = False Then Exit Sub
        Call LP_DataSaveProc()
        ' Passes the shared ITZ99Z and ITF099 along with the value 3 and waits for the dialog to
        ' close before continuing.
        frmITF019 = New ClsITF019(ITZ99Z, ITF099, 3)
        frmITF019.ShowDialog()
        frmITF019.Dispose()

        '実データがある場合、ストラクチャに追加
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlNM) = True Then
            '一覧の設定があれば一覧形成。なければそのまま▼
            intXML = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Count
        End If
    End Sub

    Private Sub ClsITF013_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
#End Region
End Class
