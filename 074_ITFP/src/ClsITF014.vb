' Maintains per-client connection settings in a Windows form. On load it reads the form's
' configuration, fills two combo boxes from option rows, and fills the fields from the settings
' row whose vendor and chain codes match the session. The toolbar either resets the fields or,
' after validation and a Yes answer, writes them back through LP_DataSaveProc. That method updates
' the matching row or appends a new one, persists the table and drops it from memory. LP_InitForm
' and LP_DataSaveProc both branch on intXML, so btnFILE_Click reloads the table and refreshes
' intXML after saving.
Imports ITYP
Imports ITZP
Imports ITOP
Imports ITBP
Imports CylaNor

''************************************************************************************
'' システム名    : IT事務所システム
'' サブシステム名: クライアント設定保守
'' プログラムID  : ClsITF014
''************************************************************************************

Partial Public Class ClsITF014
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Service object either supplied by the caller or created in the parameterless constructor;
    ''' every method reaches configuration data, message boxes, control error marking and operation
    ''' history through it.
    ''' </summary>
    Public ITZ99Z As ClsITZ99Z
    Public ITF099 As ClsITF099

#Region "変数／定数"
    ''' <summary>
    ''' Row count of the settings table as last loaded by OnLoad or btnFILE_Click. The value -1
    ''' means it was never loaded: LP_InitForm then leaves the fields blank, and LP_DataSaveProc
    ''' builds the table and its columns itself.
    ''' </summary>
    Dim intXML As Integer = -1
    ''' <summary>
    ''' Used both as the configuration file name and as the table name inside p_dsModConf.
    ''' </summary>
    Private c_XmlNM As String = "CFROS3"
    ''' <summary>
    ''' Joins Key2 and Value in each debug combo item, so a row with Key2 "x" and Value "y" is shown
    ''' as "x:y".
    ''' </summary>
    Private c_strSep As String = ":"
#End Region

#Region "生成コード"

    Public Sub New()
        MyBase.New()

        '​​この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' blnDebug is never assigned, so it is passed with its default value of False.
        Dim blnDebug As Boolean
        ITZ99Z = New ClsITZ99Z(blnDebug)
        ITF099 = New ClsITF099
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Constructor for opening from another screen: the caller's instances are kept rather than new
    ''' ones created.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        MyBase.New()

        '​​この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099

        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

#End Region

    '---------------------------------------------------------------------------------------
    '   機能：フォームロード処理
    '   
    '   引数：なし
    ' 
    '   戻値：なし
    '---------------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim ITZ09E As ClsITZ09E

        ITZ09E = ITZ99Z.p_ITZ09E
        ' If the form's own configuration cannot be loaded, the form closes before the combo boxes
        ' or fields are filled.
        If Not ITZ09E.GetConfFile("ITFP", "ITF01", "ClsITF014") Then
            Call Me.Close()
            Call MyBase.Dispose()
            Exit Sub
        End If
        ITZ09E.SetFrmProp(Me.Name, Me, ITZ09E.p_dsModConf.Tables("ClsITF014"))


        ' XMLファイル開く
        If ITZ09E.GetConfFile("", "", c_XmlNM) Then
            ' A failed load of the settings file is not fatal; intXML stays -1 and the form opens
            ' with blank fields.
            intXML = ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Count
        End If
        ITZ09E = Nothing

        cbo_browser.Items.Clear()
        ' Index 0 of each combo is a blank entry, so real options start at index 1.
        ' LP_DataCheckProc treats index 0 or less as no selection, and LP_DataSaveProc maps
        ' indexes 1 to 4 to the stored codes "1" to "4".
        cbo_browser.Items.Add(Space(2))
        ' Browser options come from the form's configuration rows for this key, sorted by Key2
        ' ascending; only their Value column is shown, so row order fixes which index each option
        ' gets.
        Dim specRows1() As DataRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF014").Select("KUBUN = 'CFZROS3' and Key1 = 'CF014_BROWSER'", "Key2 ASC")
        Dim Record As String
        Dim intCount As Integer
        ' An empty Select result has bounds 0 to -1, so the loop adds nothing and only the blank
        ' entry remains.
        For intCount = specRows1.GetLowerBound(0) To specRows1.GetUpperBound(0)
            Record = specRows1(intCount)("Value")
            Call cbo_browser.Items.Add(Record)
        Next

        cbo_debug.Items.Clear()
        cbo_debug.Items.Add(Space(2))
        ' Debug options are sorted by Key2 descending. LP_InitForm selects index 2 for a stored
        ' "d" and index 1 otherwise, so this ordering decides which displayed entry each stored
        ' code lands on.
        Dim specRows2() As DataRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF014").Select("KUBUN = 'CFZROS3' and Key1 = 'CF014_DEBUG'", "Key2 DESC")
        For intCount = specRows2.GetLowerBound(0) To specRows2.GetUpperBound(0)
            Record = specRows2(intCount)("Key2")
            Record += c_strSep
            Record &= specRows2(intCount)("Value")
            Call cbo_debug.Items.Add(Record)
        Next

        ' 画面項目の初期処理
        Call LP_InitForm()

        ' 操作開始履歴出力
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, _
                                            ITZ99Z.p_strChainNM, _
                                            ITZ99Z.p_strVenderCD, _
                                            ITZ99Z.p_strVenderNM, _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能：本フォームクローズ処理
    '   
    '   引数：なし
    ' 
    '   戻値：なし
    '---------------------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' プロパティディクショナリ、XMLコンフィグファイルの削除
        Call ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF01", "ClsITF014")
        Call ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)
        ' 操作終了履歴を出力します
        Call ITZ99Z.p_ITZ09F.WriteOPHistory( _
                    2, _
                    ITZ99Z.p_strChainCD, _
                    ITZ99Z.p_strChainNM, _
                    ITZ99Z.p_strVenderCD, _
                    ITZ99Z.p_strVenderNM, _
                    ITZ99Z.p_ITZ09C.GetFormName(Me), _
                    ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    '---------------------------------------------------------------------------------------
    '   機能：ツールバーのボタンイベント
    '   
    '   引数：sender  - イベントの発生元
    '         e       - ツールバークリック時のパラメータ
    '
    '   戻値：なし
    '---------------------------------------------------------------------------------------
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                    Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Both toolbars route here. The exit toolbar closes the form at once, only the main
        ' toolbar goes on to the button index check, and any other sender is ignored.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Call Me.Close()
                Exit Sub

            Case "ctlToolBar"

            Case Else
                Exit Sub
        End Select

        ' 表示されているどのボタンが押されたかを判定&処理分岐
        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
            ' Button position picks the action; index 0 refills the fields from the loaded table,
            ' discarding unsaved edits.
            Case 0  ' ###  リセット処理
                Call LP_InitForm()

            Case 1      ' ### 登録処理
                'MSGBOXはYesNoで進む
                If Not LP_DataCheckProc() Then
                    ' On a failed check nothing is saved, and the flagged controls keep their
                    ' error marks for the user.
                    Exit Sub
                End If
                ' Saving runs only after validation passes and the user answers Yes; the form then
                ' closes, so OnClosed writes the end history.
                If ITZ99Z.p_ITZ09C.ShowMsgBox(94, _
                                              "画面内容を設定ファイルに保存します。宜しいですか", _
                                                Me.Text) = MsgBoxResult.Yes Then
                    Call LP_DataSaveProc()
                    Call Me.Close()
                End If
        End Select
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能：画面値初期処理
    '   
    '   引数：なし
    ' 
    '   戻値：なし
    '---------------------------------------------------------------------------------------
    Private Sub LP_InitForm()
        Dim lngCount As Integer
        Dim ctlObj As Control
        Dim strbrowser As String
        Dim strdebug As String

        ' Clears panel controls by name prefix: txt and cbo controls get empty text, num controls
        ' get "0", and any error mark is removed first.
        For Each ctlObj In ctlPanel.Controls
            If Mid(ctlObj.Name, 1, 3) = "txt" Or _
                Mid(ctlObj.Name, 1, 3) = "cbo" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlObj)
                ctlObj.Text = String.Empty
            ElseIf Mid(ctlObj.Name, 1, 3) = "num" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlObj)
                ctlObj.Text = CStr(0)
            End If
        Next

        ' With no loaded table the cleared values stand and no combo selection is made.
        If intXML = -1 Then
        Else

            ' 過去ログ取得ルート
            For lngCount = 0 To intXML - 1

                With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
                    ' Rows that do not match copy the URL, agent IP, agent port, my IP, browser
                    ' and debug values from row 0. With three rows where row 2 matches, row 1
                    ' loads row 0's values, then row 2 overwrites all fields and exits. If no row
                    ' matches, row 0's values remain and the path, ID, password and timer fields
                    ' stay cleared.
                    If .Rows(lngCount)("CF014_TRI_CD") <> ITZ99Z.p_strVenderCD Or _
                        .Rows(lngCount)("CF014_SYA_CD") <> ITZ99Z.p_strChainCD Then
                        '企業コード　運送会社コードが一致しない

                        txt_URL.Text = .Rows(0)("CF014_URL")
                        txt_AgentIP.Text = .Rows(0)("CF014_AGENTIP")
                        txt_AgentPort.Text = .Rows(0)("CF014_AGENTPORT")
                        txt_MyIP.Text = .Rows(0)("CF014_MYIP")
                        strbrowser = .Rows(0)("CF014_BROWSER")
                        strdebug = .Rows(0)("CF014_DEBUG")

                    Else
                        'データセット
                        txt_ROS3_PATH.Text = .Rows(lngCount)("CF014_ROS3APP_PATH")
                        txt_ROS3_teigi.Text = .Rows(lngCount)("CF014_ROS3_teigi")
                        txt_URL.Text = .Rows(lngCount)("CF014_URL")
                        txt_GROUP_ID.Text = .Rows(lngCount)("CF014_GROUP_ID")
                        txt_USER_ID.Text = .Rows(lngCount)("CF014_USER_ID")
                        txt_ROS_PASS.Text = .Rows(lngCount)("CF014_ROSPASS")
                        num_TCP_TIME.Text = .Rows(lngCount)("CF014_TCPTIME")
                        txt_AgentIP.Text = .Rows(lngCount)("CF014_AGENTIP")
                        txt_AgentPort.Text = .Rows(lngCount)("CF014_AGENTPORT")
                        txt_MyIP.Text = .Rows(lngCount)("CF014_MYIP")
                        strbrowser = .Rows(lngCount)("CF014_BROWSER")
                        strdebug = .Rows(lngCount)("CF014_DEBUG")
                        ' Only the first matching row is used.
                        Exit For

                    End If
                End With
            Next

            ' Stored "d" selects index 2 and any other value index 1, mirroring LP_DataSaveProc,
            ' which writes "d" for index 2 and "e" otherwise.
            If strdebug = "d" Then
                cbo_debug.SelectedIndex = 2
            Else
                cbo_debug.SelectedIndex = 1
            End If
            ' The stored browser code is converted implicitly to a combo index, so code "3"
            ' selects the third option after the blank entry.
            cbo_browser.SelectedIndex = strbrowser

        End If

    End Sub
    
    '---------------------------------------------------------------------------------------
    '   機能：lnk_ROS3_APP_PATHクリック処理
    '---------------------------------------------------------------------------------------
    Private Sub lnk_ROS3_APP_PATH_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_ROS3_APP_PATH.LinkClicked
        Dim BrowseDir As ClsITZ015
        ' 結果設定   
        BrowseDir = New ClsITZ015
        ' The dialog's result is not examined; the path box takes whatever strDir holds once the
        ' dialog returns.
        BrowseDir.ShowDialog()
        'ROS3アプリインストールディレクトリを設定する
        txt_ROS3_PATH.Text = BrowseDir.strDir
        BrowseDir.Dispose()
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能：lnk_ROS3_teigi_PATHクリック処理
    '---------------------------------------------------------------------------------------
    Private Sub LinkLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnk_ROS3_teigi_PATH.Click
        Dim strInitDir As String = ""
        ' The file dialog opens in the folder of the current definition path; when the box is
        ' blank, strInitDir stays empty and is passed to ITZ99Z.Combine as is.
        If Trim(txt_ROS3_teigi.Text) <> "" Then
            strInitDir = System.IO.Path.GetDirectoryName(Trim(txt_ROS3_teigi.Text))
        End If

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strInitDir, String.Empty)

        'ファイルの種類に表示するフィルタを設定する。
        'すべて選択されている場合、最初の項目が選択される。
        ctlDlg.Filter = "設定ファイル (*.conf)|*.conf|すべてのファイル (*.*)|*.*"
        '[ファイルの種類]ではじめに選択されるインデックスを設定する
        ctlDlg.FilterIndex = 1

        '前回のフォルダーを記憶する
        ctlDlg.RestoreDirectory = True


        ' Only an OK result replaces the text, so cancelling keeps the previous path.
        If ctlDlg.ShowDialog() = DialogResult.OK Then
            'ファイルパス表示
            txt_ROS3_teigi.Text = ctlDlg.FileName
        End If


    End Sub

    '---------------------------------------------------------------------------------------
    '   機能：データ保存処理
    '   
    '   引数：なし
    ' 
    '   戻値：True  - 保存成功 ／ False - 保存失敗
    '---------------------------------------------------------------------------------------
    Private Function LP_DataSaveProc() As Boolean
        Dim drwSyoriKanri As DataRow
        Dim tblSyoriKanri As DataTable
        Dim lngCount As Integer
        ' Records whether an existing row was updated; when it stays False, a new row is appended
        ' below.
        Dim flg As Boolean = False

        ' 設定XMLの処理メモリクラスへの設定
        With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)

            'Ｔａｂｌｅに設定
            For lngCount = 0 To intXML - 1
                ' Updates the first row whose vendor and chain codes both equal the session's.
                ' When intXML is -1 the range 0 to -2 is empty, so the With target is never read
                ' before the table is created below.
                If .Rows(lngCount)("CF014_TRI_CD") <> ITZ99Z.p_strVenderCD Or _
                    .Rows(lngCount)("CF014_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    '企業コード　運送会社コードが一致しない
                Else

                    'データセット
                    .Rows(lngCount)("CF014_ROS3APP_PATH") = Trim(txt_ROS3_PATH.Text)
                    .Rows(lngCount)("CF014_ROS3_teigi") = Trim(txt_ROS3_teigi.Text)
                    .Rows(lngCount)("CF014_URL") = Trim(txt_URL.Text)
                    .Rows(lngCount)("CF014_GROUP_ID") = Trim(txt_GROUP_ID.Text)
                    .Rows(lngCount)("CF014_USER_ID") = Trim(txt_USER_ID.Text)
                    .Rows(lngCount)("CF014_ROSPASS") = Trim(txt_ROS_PASS.Text)
                    .Rows(lngCount)("CF014_TCPTIME") = Trim(num_TCP_TIME.Text)
                    .Rows(lngCount)("CF014_AGENTIP") = Trim(txt_AgentIP.Text)
                    .Rows(lngCount)("CF014_AGENTPORT") = Trim(txt_AgentPort.Text)
                    .Rows(lngCount)("CF014_MYIP") = Trim(txt_MyIP.Text)
                    ' Browser indexes 1 to 4 are stored as the matching digit; any other index
                    ' leaves the column as it was, which validation normally prevents.
                    Select Case cbo_browser.SelectedIndex

                        Case 1
                            .Rows(lngCount)("CF014_BROWSER") = "1"
                        Case 2
                            .Rows(lngCount)("CF014_BROWSER") = "2"
                        Case 3
                            .Rows(lngCount)("CF014_BROWSER") = "3"
                        Case 4
                            .Rows(lngCount)("CF014_BROWSER") = "4"
                    End Select
                    ' Index 2 stores "d" and every other index "e", so the blank entry would also
                    ' save as "e".
                    Select Case cbo_debug.SelectedIndex

                        Case 2
                            .Rows(lngCount)("CF014_DEBUG") = "d"
                        Case Else
                            .Rows(lngCount)("CF014_DEBUG") = "e"
                    End Select
                    flg = True
                    Exit For

                End If
            Next

            '1行目データなし
            If intXML = -1 Then
                ' With no loaded table, builds it with all fourteen columns that both the update
                ' and append paths write.
                tblSyoriKanri = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(c_XmlNM)
                tblSyoriKanri.Columns.Add("CF014_SYA_CD")
                tblSyoriKanri.Columns.Add("CF014_TRI_CD")
                tblSyoriKanri.Columns.Add("CF014_ROS3APP_PATH")
                tblSyoriKanri.Columns.Add("CF014_ROS3_teigi")
                tblSyoriKanri.Columns.Add("CF014_URL")
                tblSyoriKanri.Columns.Add("CF014_GROUP_ID")
                tblSyoriKanri.Columns.Add("CF014_USER_ID")
                tblSyoriKanri.Columns.Add("CF014_ROSPASS")
                tblSyoriKanri.Columns.Add("CF014_BROWSER")
                tblSyoriKanri.Columns.Add("CF014_TCPTIME")
                tblSyoriKanri.Columns.Add("CF014_DEBUG")
                tblSyoriKanri.Columns.Add("CF014_AGENTIP")
                tblSyoriKanri.Columns.Add("CF014_AGENTPORT")
                tblSyoriKanri.Columns.Add("CF014_MYIP")
            Else
                tblSyoriKanri = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
            End If
            If Not (flg) Then
                ' When no row matched, appends one keyed by the session's chain and vendor codes,
                ' using the same field mapping as the update path.
                drwSyoriKanri = tblSyoriKanri.NewRow
                drwSyoriKanri("CF014_SYA_CD") = ITZ99Z.p_strChainCD
                drwSyoriKanri("CF014_TRI_CD") = ITZ99Z.p_strVenderCD
                drwSyoriKanri("CF014_ROS3APP_PATH") = Trim(txt_ROS3_PATH.Text)
                drwSyoriKanri("CF014_ROS3_teigi") = Trim(txt_ROS3_teigi.Text)
                drwSyoriKanri("CF014_URL") = Trim(txt_URL.Text)
                drwSyoriKanri("CF014_GROUP_ID") = Trim(txt_GROUP_ID.Text)
                drwSyoriKanri("CF014_USER_ID") = Trim(txt_USER_ID.Text)
                drwSyoriKanri("CF014_ROSPASS") = Trim(txt_ROS_PASS.Text)
                drwSyoriKanri("CF014_TCPTIME") = Trim(num_TCP_TIME.Text)
                drwSyoriKanri("CF014_AGENTIP") = Trim(txt_AgentIP.Text)
                drwSyoriKanri("CF014_AGENTPORT") = Trim(txt_AgentPort.Text)
                drwSyoriKanri("CF014_MYIP") = Trim(txt_MyIP.Text)
                Select Case cbo_browser.SelectedIndex

                    Case 1
                        drwSyoriKanri("CF014_BROWSER") = "1"
                    Case 2
                        drwSyoriKanri("CF014_BROWSER") = "2"
                    Case 3
                        drwSyoriKanri("CF014_BROWSER") = "3"
                    Case 4
                        drwSyoriKanri("CF014_BROWSER") = "4"
                End Select
                Select Case cbo_debug.SelectedIndex

                    Case 2
                        drwSyoriKanri("CF014_DEBUG") = "d"
                    Case Else
                        drwSyoriKanri("CF014_DEBUG") = "e"
                End Select
                tblSyoriKanri.Rows.Add(drwSyoriKanri)
            End If

        End With

        ' Marks the updated or added row as unchanged before the table is written out.
        Call tblSyoriKanri.AcceptChanges()

        ' 外部ファイル(XML)への設定保管処理
        Call ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)

        ' メモリ上の削除
        Call ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)
        ' After the drop the table is cleared, but intXML keeps its old count; this is why
        ' btnFILE_Click reloads the table afterwards.
        tblSyoriKanri.Clear()

        ' Every path that reaches the end returns True.
        Return True

    End Function

    '---------------------------------------------------------------------------------------
    '　機能：入力チェック処理
    '   
    '　引数：なし
    ' 
    '　戻値：True  - エラーなし ／ False - エラーあり
    '---------------------------------------------------------------------------------------
    Private Function LP_DataCheckProc() As Boolean

        ' Each failing control gets its message in Tag and is collected, so SetCtlError can mark
        ' them all at once. The collection count decides the result. The URL, agent IP, agent port
        ' and my IP fields are not checked here.
        Dim colError As New Collection
        Dim ctlObj As Control
        Dim ITZ09C As ClsITZ09C

        ITZ09C = ITZ99Z.p_ITZ09C

        ' エラー制御属性の解除
        For Each ctlObj In Me.ctlPanel.Controls
            ' Earlier error marks are removed first, so fields corrected since the last check are
            ' no longer flagged.
            If Mid(ctlObj.Name, 1, 3) = "txt" Or _
                Mid(ctlObj.Name, 1, 3) = "cbo" Or _
                Mid(ctlObj.Name, 1, 3) = "num" Then

                Call ITZ09C.ReleaseCtlError(ctlObj)
            End If
        Next

        'ROS3アプリインストールパス
        If Not ITZ09C.TextInputCheck(txt_ROS3_PATH) Then
            txt_ROS3_PATH.Tag = "ROS3アプリインストールパスを入力して下さい"
            Call colError.Add(txt_ROS3_PATH)
        ElseIf Not System.IO.Directory.Exists(txt_ROS3_PATH.Text) Then
            ' Existence is tested only after the empty check passes, so each path field carries at
            ' most one message.
            txt_ROS3_PATH.Tag = "入力されたパスは実在しません"
            Call colError.Add(txt_ROS3_PATH)
        End If

        'ROS3クライアント定義ファイルパス
        If Not ITZ09C.TextInputCheck(txt_ROS3_teigi) Then
            txt_ROS3_teigi.Tag = "ROS3クライアント定義ファイルパスを入力して下さい"
            Call colError.Add(txt_ROS3_teigi)
        ElseIf Not System.IO.File.Exists(txt_ROS3_teigi.Text) Then
            txt_ROS3_teigi.Tag = "入力された定義ファイルは実在しません"
            Call colError.Add(txt_ROS3_teigi)
        End If

        'グループID
        If Not ITZ09C.TextInputCheck(txt_GROUP_ID) Then
            txt_GROUP_ID.Tag = "グループＩＤを入力して下さい"
            Call colError.Add(txt_GROUP_ID)
        End If

        'ユーザID
        If Not ITZ09C.TextInputCheck(txt_USER_ID) Then
            txt_USER_ID.Tag = "ユーザＩＤを入力して下さい"
            Call colError.Add(txt_USER_ID)
        End If

        'パス
        If Not ITZ09C.TextInputCheck(txt_ROS_PASS) Then
            txt_ROS_PASS.Tag = "パスワードを入力して下さい"
            Call colError.Add(txt_ROS_PASS)
        End If
        'ＴＣＰ時間
        If Not ITZ09C.TextInputCheck(num_TCP_TIME) Then
            ' Only presence is checked; the timer value is not range-checked here.
            num_TCP_TIME.Tag = "ＴＣＰソケット監視タイマー値を入力して下さい"
            Call colError.Add(num_TCP_TIME)
        End If

        'ブラウザ
        If cbo_browser.SelectedIndex <= 0 Then
            ' Index 0 is the blank entry and -1 means nothing is selected, so both count as
            ' missing.
            cbo_browser.Tag = "使用するブラウザを選択して下さい"
            Call colError.Add(cbo_browser)
        End If
        'デバグ
        If cbo_debug.SelectedIndex <= 0 Then
            cbo_debug.Tag = "デバッグフラグを選択して下さい"
            Call colError.Add(cbo_debug)
        End If

        ' エラー項目の反転表示とツールチップスの表示
        Call ITZ09C.SetCtlError(colError)

        ' 必須チェックなどを行い、エラーが存在するならば False を返す
        If colError.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    '---------------------------------------------------------------------------------------
    '   機能：ファイル情報設定押下処理
    '   
    '   引数：なし
    ' 
    '   戻値：なし
    '---------------------------------------------------------------------------------------
    Private Sub btnFILE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFILE.Click
        '入力チェック
        If Not LP_DataCheckProc() Then
            Exit Sub
        End If

        ' Settings are validated and saved first, so the definition path passed to the next dialog
        ' is the one just stored.
        Call LP_DataSaveProc()


        ' ClsITF019 receives the shared service objects, the value 4 and the trimmed definition
        ' file path.
        Dim frmITF019 As New ClsITF019(ITZ99Z, ITF099, 4, Trim(txt_ROS3_teigi.Text))
        frmITF019.ShowDialog()
        frmITF019.Dispose()
        ' XMLファイル開く
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlNM) Then
            ' LP_DataSaveProc dropped the settings table, so it is reloaded here and intXML
            ' refreshed for later resets and saves. If the load fails, intXML keeps its previous
            ' count.
            intXML = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Count
        End If

    End Sub


End Class
'END MODULE
