' Provides a per-user settings screen shown as an MDI child, with three panels: communication
' protocol, ship/claim send mode, and shipment function. The constructor copies the user code,
' chain code and chain XML directory from the shared info object. OnLoad builds the screen
' controller and the XML settings readers, then uses the j and part arguments to show one panel,
' press its toolbar button and load that panel's values. The toolbar handler switches panels and
' reloads them, using intButPush to remember the current one. The save handlers check the radio
' choices, copy the values into the shared info object, and write the XML file by calling
' initWriteXml, setEditValue and xmlFileMake in that order.
Imports DranoVel

Public Class FrmV7SetupUser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared info object. It supplies paths, codes, the MDI parent and the DB controller. The save
    ''' handlers write the chosen settings back into it (TEST_FLG_*, USER_SHIP*), so other code
    ''' holding the same object sees them without reading the files again.
    ''' </summary>
    Private Info As IT2ShareInfo.clsShareInfo        '引渡し
    ''' <summary>
    ''' Screen controller, initialised from DISP_FrmV7SetupUser.xml in OnLoad. Its extra values
    ''' supply label texts, radio visibility flags, and the engine, SQL and table names used by the
    ''' two confirmed-data checks. It must be created before any of those reads.
    ''' </summary>
    Private scr As GarleDex.clsScreenCtl
    Private gnrl As WeldeVio.clsGeneralXml       'GN_SetupUser.xml操作用
    Private Const DISPLAY_ID As String = "DISP_FrmV7SetupUser"
    Private Const GN_XMLID As String = "GN_SetupUser"
    Private Const c_START As String = "START"
    Private Const c_END As String = "END"

    Private Const DISPLAY_NAME As String = "FrmV7SetupUser"

    ''' <summary>
    ''' Panel selector passed to the constructor: 1 opens communication, 2 opens send mode, 3 opens
    ''' shipment. Any other value leaves the panels as designed and loads nothing.
    ''' </summary>
    Dim j As Integer
    ''' <summary>
    ''' When 0, all three toolbar buttons stay usable after load. When 1, the two buttons for the
    ''' other panels are disabled, so the user is held to one panel.
    ''' </summary>
    Dim part As Integer

    ''' <summary>
    ''' These three flags are cleared at the start of every toolbar click and are read only inside
    ''' that handler.
    ''' </summary>
    Dim booBut0Push As Boolean = False       '通信設定
    Dim booBut1Push As Boolean = False       'テスト区分設定
    Dim booBut2Push As Boolean = False       '出荷機能設定
    ''' <summary>
    ''' Index (0 to 2) of the panel and toolbar button currently shown. OnLoad and the toolbar
    ''' handler set it, and the next click uses it to release the previous button.
    ''' </summary>
    Dim intButPush As Integer

    ''' <summary>
    ''' Reader/writer for the test-flag file whose name comes from Info.c_GN_TEST_FLG_FILE. It holds
    ''' TEST_FLG_SHIP and TEST_FLG_CLAIM per user code.
    ''' </summary>
    Dim gnrl_TestKbn As WeldeVio.clsGeneralXml       'GN_TEST_FLG.xml操作用

    Dim gnrl_SHIP As WeldeVio.clsGeneralXml       'GN_SHIPMENT_PACKING.xml操作用

    Private Const GN_XMLID_SHIP As String = "GN_SHIPMENT_PACKING"

    ''' <summary>
    ''' SHIPMENT_TYPE values written to the file. They map in order to USER_SHIPTYPE 0, 1 and 2 and
    ''' to rdbShipmentType1 to 3.
    ''' </summary>
    Private Const c_ShipmentID As String = "SHIPMENT"
    Private Const c_NonPackingID As String = "NON_PACKING"
    Private Const c_PackingID As String = "PACKING"

    ''' <summary>
    ''' PACKING_CREATE_CONDITION values used with types 1 and 2: DIRECT is stored as 0, FINAL as 1
    ''' and NONUSE as 9.
    ''' </summary>
    Private Const c_DirectID As String = "DIRECT"
    Private Const c_FinalID As String = "FINAL"
    Private Const c_NonUseID As String = "NONUSE"

    ''' <summary>
    ''' PACKING_CREATE_CONDITION values used with type 3. The numbers do not follow radio order:
    ''' DAISHARIN (rdbCondition1) is 5, GENBARYOKU (rdbCondition2) is 7 and FILEINPUT
    ''' (rdbCondition3) is 6.
    ''' </summary>
    Private Const c_DaisharinID As String = "DAISHARIN"
    Private Const c_GenbaRyokuID As String = "GENBARYOKU"
    Private Const c_FileInputID As String = "FILEINPUT"

    ''' <summary>
    ''' SHIPMENT_SEND values: SEND maps to USER_SHIPSEND_USED 0 and noSEND maps to 1.
    ''' </summary>
    Private Const c_Send As String = "SEND"
    Private Const c_noSend As String = "noSEND"

    Private Const c_DirectNM As String = "訂正後直接納品先納品日"
    ''' <summary>
    ''' These three labels are not constants because OnLoad replaces them with the
    ''' rdbCondition1_TEXT to rdbCondition3_TEXT screen values when those are present.
    ''' </summary>
    Private c_DaisharinNM As String = "大車輪連携使用"
    Private c_GenbaRyokuNM As String = "現場力連携使用"
    Private c_FileInputNM As String = "iTERANファイル入力機能使用"
    Private Const c_DaisharinFnc As String = "大車輪連携機能"
    Private Const c_FinalNM As String = "最終納品先納品日"

    ''' <summary>
    ''' Recreated on each setCommunication call. Its ProtocolKey list is kept index-aligned with the
    ''' cboProtcol items, and Button4_Click relies on that to turn a selected index into a protocol
    ''' key.
    ''' </summary>
    Private CommXml As clsCommXml
    Private commInfo As clsCommunicationInfo
    Private XmlPath As String
    Private KeyCode As String
    Private ChainCode As String

    ''' <summary>
    ''' Copied from Info in the constructor. A value of 1 removes JX_PRIVANO and JX_NEO from the
    ''' protocol list; any other value removes JX_ARGO.
    ''' </summary>
    Dim JXClientApp As Integer = 0      'ACMSslite対応


    ''' <summary>
    ''' Combo text as last loaded or saved. Button4_Click compares the current selection against it
    ''' to decide whether a save prompt is needed.
    ''' </summary>
    Dim Protocol As String


    ''' <summary>
    ''' Only stores the shared object, the two selectors and the codes taken from it. Files, screen
    ''' settings and controls are loaded later in OnLoad.
    ''' </summary>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo, ByVal i As Integer, ByVal a As Integer)
        '呼び出し元MDI子フォームから取得
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'この呼び出しの後で初期化を追加します。
        '呼び出し元から取得
        Info = prmInfo
        j = i
        part = a

        KeyCode = Info.USER_CODE
        ChainCode = Info.CHAIN_CODE
        XmlPath = Info.DIR_CHAIN_XML

        '2010/10/06 ACMSliteのみ可能
        JXClientApp = Info.JXCLIENT_APP
    End Sub

    ''' <summary>
    ''' The order matters. The base load runs first, then the MDI parent is set, then the screen
    ''' controller and XML readers are built. initScreen must run before any extra-value lookup, and
    ''' the label overrides must be set before the panel loaders use them. Any exception shows the
    ''' message, logs history level 9 and disposes the form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            'DO NOT REMOVE THIS TEXT:  MDI_CHILD_INITSTART  初期処理開始
            MyBase.OnLoad(e)
            'MDIの子フォームに適用
            Me.MdiParent = Info.frmMDI
            '従来通り一度だけ実行する内容
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            '設定ファイルの読み込み
            gnrl = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, GN_XMLID & ".xml"))
            '設定ファイルの読み込み
            gnrl_SHIP = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, GN_XMLID_SHIP & ".xml"))
            gnrl_TestKbn = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, Info.c_GN_TEST_FLG_FILE))


            ' Loads the screen definition that every later getExtraValue, getExtraValueNonErr and
            ' setSimpleObjectProperty call reads from.
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            scr.setSimpleObjectProperty(Me.GroupBox6)
            scr.setSimpleObjectProperty(Me.GroupBox7)
            scr.setSimpleObjectProperty(Me.btnSave_TestKbn)


            Me.Text = Info.USER_NAME & "用設定"
            Me.Label1.Text = Info.USER_NAME & "用設定"
            Me.Label2.Text = Info.USER_NAME & "用設定画面で行った設定は、当利用会社でのみ反映されます"

            ' getExtraValueNonErr serves as an existence test, and getExtraValue is called only
            ' when a value exists. This keeps the built-in labels when the screen XML has no
            ' override. It must run before setShipmentInfo, which copies these labels onto the
            ' radios.
            If scr.getExtraValueNonErr("rdbCondition1_TEXT") <> String.Empty Then
                c_DaisharinNM = scr.getExtraValue("rdbCondition1_TEXT")
            End If
            If scr.getExtraValueNonErr("rdbCondition2_TEXT") <> String.Empty Then
                c_GenbaRyokuNM = scr.getExtraValue("rdbCondition2_TEXT")
            End If
            If scr.getExtraValueNonErr("rdbCondition3_TEXT") <> String.Empty Then
                c_FileInputNM = scr.getExtraValue("rdbCondition3_TEXT")
            End If

            ' Each shipment-type radio gets its text from the screen XML when present, and
            ' otherwise falls back to the built-in Japanese label.
            If scr.getExtraValueNonErr("rdbShipmentType1_TEXT") = String.Empty Then
                Me.rdbShipmentType1.Text = "出荷伝票"
            Else
                Me.rdbShipmentType1.Text = scr.getExtraValue("rdbShipmentType1_TEXT")
            End If
            If scr.getExtraValueNonErr("rdbShipmentType2_TEXT") = String.Empty Then
                Me.rdbShipmentType2.Text = "出荷梱包（紐付けなし）"
            Else
                Me.rdbShipmentType2.Text = scr.getExtraValue("rdbShipmentType2_TEXT")
            End If
            If scr.getExtraValueNonErr("rdbShipmentType3_TEXT") = String.Empty Then
                Me.rdbShipmentType3.Text = "出荷梱包（紐付けあり）"
            Else
                Me.rdbShipmentType3.Text = scr.getExtraValue("rdbShipmentType3_TEXT")
            End If

            '画面の表示（通信設定・テスト区分設定・出荷機能設定）
            If part = 0 Then
                If j = 1 Then
                    Me.Panel01.Visible = True
                    Me.Panel02.Visible = False
                    Me.Panel03.Visible = False
                    ' The button is marked pushed so the first toolbar click can release it
                    ' through intButPush.
                    Me.MenuList.Buttons.Item(0).Pushed = True
                    intButPush = 0

                    '通信設定の取得

                    Call setCommunication()

                ElseIf j = 2 Then
                    Me.Panel01.Visible = False
                    Me.Panel02.Visible = True
                    Me.Panel03.Visible = False
                    Me.MenuList.Buttons.Item(1).Pushed = True
                    intButPush = 1

                    '区分の取得

                    Call setTestKbn()

                ElseIf j = 3 Then
                    Me.Panel01.Visible = False
                    Me.Panel02.Visible = False
                    Me.Panel03.Visible = True
                    Me.MenuList.Buttons.Item(2).Pushed = True
                    intButPush = 2

                    '出荷情報の取得
                    If Not setShipmentInfo() Then

                    End If
                End If

            ElseIf part = 1 Then
                ' part 1 shows the same panels as part 0 but disables the other two toolbar
                ' buttons, so only this panel can be used.
                If j = 1 Then   '通信設定
                    Me.Panel01.Visible = True
                    Me.Panel02.Visible = False
                    Me.Panel03.Visible = False
                    Me.MenuList.Buttons.Item(0).Pushed = True
                    Me.MenuList.Buttons.Item(1).Enabled = False
                    Me.MenuList.Buttons.Item(2).Enabled = False
                    intButPush = 0

                    '通信設定の取得

                    Call setCommunication()


                ElseIf j = 2 Then   'テスト区分設定
                    Me.Panel01.Visible = False
                    Me.Panel02.Visible = True
                    Me.Panel03.Visible = False
                    Me.MenuList.Buttons.Item(1).Pushed = True
                    Me.MenuList.Buttons.Item(0).Enabled = False
                    Me.MenuList.Buttons.Item(2).Enabled = False
                    intButPush = 1

                    '区分の取得

                    Call setTestKbn()


                ElseIf j = 3 Then   '出荷機能設定
                    Me.Panel01.Visible = False
                    Me.Panel02.Visible = False
                    Me.Panel03.Visible = True
                    Me.MenuList.Buttons.Item(2).Pushed = True
                    Me.MenuList.Buttons.Item(0).Enabled = False
                    Me.MenuList.Buttons.Item(1).Enabled = False
                    intButPush = 2

                    '出荷情報の取得
                    Call setShipmentInfo()

                End If
            End If

            'ログファイル出力
            Info.setProcHistory(Info.USER_NAME & "用設定", "画面開始", 0)
            'DO NOT REMOVE THIS TEXT:  MDI_CHILD_INITEND  初期処理終わり
            'メインルーチンへ
            Me.Refresh()

        Catch ex As Exception
            '例外が発生した時の処理
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            ' On failure the history entry uses level 9 and the form is disposed, so it is not
            ' left half-built.
            Info.setProcHistory(Info.USER_NAME & "用設定", "画面作成エラー", 9)
            MyBase.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Switches panels. The previously current button is released first, so any button still pushed
    ''' must be the newly chosen one. If no button is pushed, the panel index from before is kept.
    ''' Example: intButPush is 1 and button 2 reports pushed, so panel 3 loads and intButPush
    ''' becomes 2. If the current button was clicked and none is pushed, the same panel reloads.
    ''' </summary>
    Private Sub MenuList_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles MenuList.ButtonClick
        'ツールバーボタン選択処理
        Try
            booBut0Push = False
            booBut1Push = False
            booBut2Push = False

            If intButPush = 0 Then
                MenuList.Buttons.Item(0).Pushed = False
            ElseIf intButPush = 1 Then
                MenuList.Buttons.Item(1).Pushed = False
            ElseIf intButPush = 2 Then
                MenuList.Buttons.Item(2).Pushed = False
            End If

            If MenuList.Buttons.Item(0).Pushed = True Then
                booBut0Push = True

            ElseIf MenuList.Buttons.Item(1).Pushed = True Then
                booBut1Push = True

            ElseIf MenuList.Buttons.Item(2).Pushed = True Then
                booBut2Push = True

            ElseIf intButPush = 0 Then
                booBut0Push = True

            ElseIf intButPush = 1 Then
                booBut1Push = True

            ElseIf intButPush = 2 Then
                booBut2Push = True

            End If

            ' Every switch reloads the panel from its source, so unsaved radio changes on that
            ' panel are replaced.
            If booBut0Push = True Then   '通信設定
                Me.Panel01.Visible = True
                Me.Panel02.Visible = False
                Me.Panel03.Visible = False
                Me.MenuList.Buttons.Item(0).Pushed = True
                Me.MenuList.Buttons.Item(1).Pushed = False
                Me.MenuList.Buttons.Item(2).Pushed = False
                intButPush = 0

                '通信設定の取得

                Call setCommunication()


            End If

            If booBut1Push = True Then   'テスト区分
                Me.Panel01.Visible = False
                Me.Panel02.Visible = True
                Me.Panel03.Visible = False
                Me.MenuList.Buttons.Item(0).Pushed = False
                Me.MenuList.Buttons.Item(1).Pushed = True
                Me.MenuList.Buttons.Item(2).Pushed = False
                intButPush = 1

                '区分の取得

                Call setTestKbn()


            End If

            If booBut2Push = True Then   '出荷機能設定
                Me.Panel01.Visible = False
                Me.Panel02.Visible = False
                Me.Panel03.Visible = True
                Me.MenuList.Buttons.Item(0).Pushed = False
                Me.MenuList.Buttons.Item(1).Pushed = False
                Me.MenuList.Buttons.Item(2).Pushed = True
                intButPush = 2

                '出荷情報の取得
                Call setShipmentInfo()


            End If

        Catch ex As Exception
            ' Errors are only displayed; the panel state stays as it was at the point of failure.
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Records the close in the process history before the form closes.
        Info.setProcHistory(Info.USER_NAME & "用設定", "画面終了", 0)
        'DO NOT REMOVE THIS TEXT: FORM_CLOSE_START  終了処理が始まる
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'DO NOT REMOVE THIS TEXT: FORM_CLOSE_END    終了処理完了
        'メモリの解放
        MyBase.Dispose()
    End Sub

    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        ' Any button on this toolbar closes the form.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returning True marks a key as handled. F4 and F10 are swallowed, F12 closes the form and
    ''' every other key goes to the base class. KeyPreview is turned off while the key is processed
    ''' and restored in Finally. After a caught exception, the function returns the default False.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            '他のコントロール使用中でも有効にする
            Me.KeyPreview = False

            Select Case keyData
                Case Keys.F4    '予約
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
            '例外が発生した時の処理
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function

    ''' <summary>
    ''' Opens the detail setup screen for the selected protocol. A changed selection is saved first,
    ''' after a Yes/No prompt; answering No cancels without opening anything. An unchanged selection
    ''' goes straight to the detail screen.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'DO NOT REMOVE THIS TEXT:  BTN_CLICK_START  終了処理が始まる
        Try
            ' Rejects both an empty combo and typed text that matches no item (SelectedIndex below
            ' 0).
            If cboProtcol.Text = "" Then
                MsgBox("使用するプロトコルを選択してください", MsgBoxStyle.Exclamation, Me.Text)

                Exit Sub
            Else
                If cboProtcol.SelectedIndex < 0 Then
                    MsgBox("使用するプロトコルを選択してください", MsgBoxStyle.Exclamation, Me.Text)

                    Exit Sub

                ElseIf cboProtcol.Text <> "" And cboProtcol.SelectedIndex >= 0 And cboProtcol.Text <> Protocol Then
                    If MsgBox("選択されたプロトコルを保存し、詳細設定画面を開きますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                        ''保存処理
                        CommXml.setUserProtocol(CStr(CommXml.ProtocolKey.Item(cboProtcol.SelectedIndex)))
                        ' Updates the baseline, so pressing the button again with the same choice
                        ' does not prompt again.
                        Protocol = cboProtcol.Text
                    Else
                        Exit Sub
                    End If
                End If


            End If

            ' Opens a detail form for three keys only; any other key does nothing here.
            Select Case CommXml.ProtocolKey.Item(cboProtcol.SelectedIndex)
                Case "JX_PRIVANO"

                    ' Resolves to folders two levels above the chain XML directory. For example,
                    ' C:\app\data\chain gives C:\app\wk and C:\app\bin2.
                    Dim wkDir As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(XmlPath, "..\..\wk"))         'privanoCtlで作業領域になる
                    Dim BinDir As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(XmlPath, "..\..\bin2"))

                    Dim PrivanoCtl As New TorlaVel.clsPrivanoControl(BinDir, XmlPath, wkDir, False)

                    ' The PRIVANO setup screen opens only when getPRIVANOInfo succeeds.
                    If Not PrivanoCtl.getPRIVANOInfo Then
                        MsgBox("ACMSliteがインストールされていません" & vbCrLf & "ACMSliteインストール後、再度設定を行ってください", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If

                    Dim frmPrivano As New TorlaVel.FrmV7PrivanoSetting(KeyCode, XmlPath, BinDir, wkDir, False)
                    ' Shown modally; the form is disposed once the dialog returns.
                    frmPrivano.ShowDialog()
                    frmPrivano.Dispose()

                Case "JX_ARGO"

                    Dim wkDir As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(XmlPath, "..\..\wk"))         'argo用作業領域になる
                    Dim BinDir As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(XmlPath, "..\..\bin2"))

                    ' Uses the same working and bin folders as the JX_PRIVANO case, but opens
                    ' without an install check.
                    Dim frmArgo As New SyvoVel.frmArgJXClientSetting(KeyCode, XmlPath, BinDir, wkDir)
                    frmArgo.ShowDialog()
                    frmArgo.Dispose()

                Case "JX_NEO"

                    Dim ConfPath As String = System.IO.Path.Combine(XmlPath, "CommunicationNeo.Xml")

                    'Xmlファイルの読み込み
                    Dim CommDS As New DataSet
                    ' Reads CommunicationNeo.Xml from the chain XML directory into a DataSet that
                    ' is handed to the setup form. A missing or unreadable file raises an
                    ' exception, which the outer Catch reports.
                    CommDS.ReadXml(ConfPath)

                    Dim frmNeoComm As New CylaNor.FrmV7NeoCommSettingForITRN(ChainCode, KeyCode, CommDS)
                    frmNeoComm.ShowDialog()
                    frmNeoComm.Dispose()

            End Select

        Catch ex As Exception
            MsgBox("画面表示に想定外のエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
        'DO NOT REMOVE THIS TEXT:  BTN_CLICK_END    終了処理完了
    End Sub

    ''' <summary>
    ''' Saves the ship and claim send modes for the current user. Each group must have a choice. The
    ''' file is opened for writing, both keys are set under USER_CODE, and xmlFileMake writes the
    ''' file. Any failed step shows ERR_MSG and stops before the success message.
    ''' </summary>
    Private Sub btnSave_TestKbn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave_TestKbn.Click
        Try
            Dim str As String

            ' rbTestKbn_1 and rbTestKbn_2 form the shipment pair; rbTestKbn_3 and rbTestKbn_4 form
            ' the claim pair.
            If Not rbTestKbn_1.Checked And Not rbTestKbn_2.Checked Then
                MsgBox("出荷データ送信モードを指定して下さい", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            If Not rbTestKbn_3.Checked And Not rbTestKbn_4.Checked Then
                MsgBox("請求データ送信モードを指定して下さい", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            ' initWriteXml must succeed before any setEditValue call; otherwise nothing is
            ' written.
            If gnrl_TestKbn.initWriteXml() Then

                ' "0" means production and "1" means test, the same coding setTestKbn reads back
                ' from Info.
                If rbTestKbn_1.Checked Then
                    Info.TEST_FLG_SHIP = "0"
                    str = "0"          '本番
                ElseIf rbTestKbn_2.Checked Then
                    Info.TEST_FLG_SHIP = "1"
                    str = "1"          'テスト
                End If

                If Not gnrl_TestKbn.setEditValue(Info.USER_CODE, "TEST_FLG_SHIP", str) Then
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl_TestKbn.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                If rbTestKbn_3.Checked Then
                    Info.TEST_FLG_CLAIM = "0"
                    str = "0"          '本番
                ElseIf rbTestKbn_4.Checked Then
                    Info.TEST_FLG_CLAIM = "1"
                    str = "1"          'テスト
                End If

                If Not gnrl_TestKbn.setEditValue(Info.USER_CODE, "TEST_FLG_CLAIM", str) Then
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl_TestKbn.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                ' Only this call writes the edited values to the file; the success message follows
                ' it.
                If Not gnrl_TestKbn.xmlFileMake() Then
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl_TestKbn.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If
            Else
                MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl_TestKbn.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました" & vbCrLf & ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub


    ''' <summary>
    ''' Saves the shipment settings for the current user. It first refuses when confirmed but unsent
    ''' data exists, then validates the choices, may ask for a packing licence, and writes
    ''' SHIPMENT_TYPE, PACKING_CREATE_CONDITION and SHIPMENT_SEND. Each value is also copied into
    ''' Info.
    ''' </summary>
    Private Sub btnSave_Shipment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave_Shipment.Click

        Try
            Dim strShipmentType As String
            Dim strPackingCondition As String
            Dim strSendUse As String

            '出荷確定済データ、未送信データが存在する場合、設定変更不可のため、エラーとする
            If Not checkShipmentFix() Or Not checkPickShipmentFix() Then

                ' Each check returns True only when its query finds no rows. Rows found, or a
                ' failed check (which returns False after its own error box), both block the save.
                MsgBox("出荷確定済かつ出荷未送信データが存在する場合、出荷機能設定の変更を行うことはできません" & _
                       vbCrLf & vbCrLf & "出荷機能設定の変更を行うには、出荷確定済データを全て確定解除してください", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If


            ' A packing-creation condition is required only when the linked packing type
            ' (rdbShipmentType3) is chosen.
            If Me.rdbShipmentType2.Checked = False And Me.rdbShipmentType3.Checked = True Then
                If Me.rdbCondition1.Checked = False And Me.rdbCondition2.Checked = False And Me.rdbCondition3.Checked = False Then
                    MsgBox("出荷梱包作成条件を指定して下さい", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If
            End If
            '出荷梱包の条件のフラグを出力
            '出荷梱包紐付あり選択時にパッケージを持っていれば許可
            If Me.rdbShipmentType3.Checked And Info.CHAIN_PACKING_LICENSE Then

                ' Shown when type 3 is chosen and Info.CHAIN_PACKING_LICENSE is set; cancelling
                ' this dialog stops the save.
                Dim frmLicense As New PriroTia.frmPackingLicenseInput("", Info.CHAIN_MODE)
                If frmLicense.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                frmLicense.Dispose()
            End If

            If gnrl_SHIP.initWriteXml() Then
                ' Maps the checked type radio to its file value and to USER_SHIPTYPE 0, 1 or 2.
                If Me.rdbShipmentType1.Checked = True Then
                    strShipmentType = c_ShipmentID
                    Info.USER_SHIPTYPE = 0
                ElseIf Me.rdbShipmentType2.Checked = True Then
                    strShipmentType = c_NonPackingID
                    Info.USER_SHIPTYPE = 1
                ElseIf Me.rdbShipmentType3.Checked = True Then
                    strShipmentType = c_PackingID
                    Info.USER_SHIPTYPE = 2
                End If

                If Not gnrl_SHIP.setEditValue(Info.USER_CODE, "SHIPMENT_TYPE", strShipmentType) Then
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                ' Types 1 and 2 use the date conditions and type 3 uses the function conditions.
                ' Example: type 3 with rdbCondition2 checked stores GENBARYOKU and
                ' USER_SHIP_CONDITION 7. Type 1 with neither date radio checked stores NONUSE and
                ' 9.
                If Not Me.rdbShipmentType3.Checked Then
                    If Me.rdbCondition1.Checked = True Then
                        strPackingCondition = c_DirectID
                        Info.USER_SHIP_CONDITION = 0
                    ElseIf Me.rdbCondition2.Checked = True Then
                        strPackingCondition = c_FinalID
                        Info.USER_SHIP_CONDITION = 1
                    Else
                        strPackingCondition = c_NonUseID
                        Info.USER_SHIP_CONDITION = 9
                    End If
                Else
                    If Me.rdbCondition1.Checked = True Then
                        strPackingCondition = c_DaisharinID
                        Info.USER_SHIP_CONDITION = 5
                    ElseIf Me.rdbCondition2.Checked = True Then
                        strPackingCondition = c_GenbaRyokuID
                        Info.USER_SHIP_CONDITION = 7
                    ElseIf Me.rdbCondition3.Checked = True Then
                        strPackingCondition = c_FileInputID
                        Info.USER_SHIP_CONDITION = 6
                    Else
                        strPackingCondition = c_NonUseID
                        Info.USER_SHIP_CONDITION = 9
                    End If
                End If

                If Not gnrl_SHIP.setEditValue(Info.USER_CODE, "PACKING_CREATE_CONDITION", strPackingCondition) Then
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                ' Maps the send radios to SEND (0) or noSEND (1).
                If Me.rdbShipmentSend1.Checked = True Then
                    strSendUse = c_Send
                    Info.USER_SHIPSEND_USED = 0
                ElseIf Me.rdbShipmentSend2.Checked = True Then
                    strSendUse = c_noSend
                    Info.USER_SHIPSEND_USED = 1
                End If

                If Not gnrl_SHIP.setEditValue(Info.USER_CODE, "SHIPMENT_SEND", strSendUse) Then
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If


                ' Writes all three edited keys to the shipment file in one step.
                If Not gnrl_SHIP.xmlFileMake() Then
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If
            Else
                MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました" & vbCrLf & ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Choosing type 1 disables the condition group, restores the two date labels, hides the third
    ''' option and clears both checks. setShipmentInfo reapplies the saved condition after this
    ''' runs.
    ''' </summary>
    Private Sub rdbShipmentType1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbShipmentType1.CheckedChanged
        If Me.rdbShipmentType1.Checked = True Then

            Me.grpShipmentPackingCreateCondition.Enabled = False
            Me.rdbCondition1.Text = c_DirectNM
            Me.rdbCondition3.Visible = False
            Me.rdbCondition2.Text = c_FinalNM
            Me.rdbCondition1.Checked = False
            Me.rdbCondition2.Checked = False
            Me.rdbCondition1.Visible = True
            Me.rdbCondition2.Visible = True
            Me.Label6.Text = "出荷梱包作成時に利用する納品日を選択してください"

        End If

    End Sub

    ''' <summary>
    ''' Type 2 resets the condition group the same way as type 1.
    ''' </summary>
    Private Sub rdbShipmentType2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbShipmentType2.CheckedChanged
        If Me.rdbShipmentType2.Checked = True Then

            Me.grpShipmentPackingCreateCondition.Enabled = False
            Me.rdbCondition3.Visible = False
            Me.rdbCondition1.Text = c_DirectNM
            Me.rdbCondition2.Text = c_FinalNM
            Me.rdbCondition1.Checked = False
            Me.rdbCondition2.Checked = False
            Me.rdbCondition1.Visible = True
            Me.rdbCondition2.Visible = True
            Me.Label6.Text = "出荷梱包作成時に利用する納品日を選択してください"

        End If
    End Sub

    ''' <summary>
    ''' Choosing type 3 enables the condition group, shows the three function labels (which OnLoad
    ''' may have overridden) and clears all three checks. Each option's visibility then comes from
    ''' the screen XML.
    ''' </summary>
    Private Sub rdbShipmentType3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbShipmentType3.CheckedChanged
        If Me.rdbShipmentType3.Checked = True Then

            Me.grpShipmentPackingCreateCondition.Enabled = True
            Me.rdbCondition1.Text = c_DaisharinNM
            Me.rdbCondition2.Text = c_GenbaRyokuNM
            Me.rdbCondition3.Text = c_FileInputNM
            Me.rdbCondition1.Checked = False
            Me.rdbCondition2.Checked = False
            Me.rdbCondition3.Checked = False

            ' Only the exact value "FALSE" hides an option; any other value shows it.
            If scr.getExtraValueNonErr("rdbCondition1_VISIBLE") = "FALSE" Then
                Me.rdbCondition1.Visible = False
            Else
                Me.rdbCondition1.Visible = True
            End If
            If scr.getExtraValueNonErr("rdbCondition2_VISIBLE") = "FALSE" Then
                Me.rdbCondition2.Visible = False
            Else
                Me.rdbCondition2.Visible = True
            End If
            If scr.getExtraValueNonErr("rdbCondition3_VISIBLE") = "FALSE" Then
                Me.rdbCondition3.Visible = False
            Else
                Me.rdbCondition3.Visible = True
            End If

            Me.Label6.Text = "出荷梱包作成時に利用する機能を選択してください"
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the protocol list. The combo is filled in ProtocolKey order, entries are dropped
    ''' according to JXClientApp, and the user's saved protocol is selected. Protocol is then set as
    ''' the baseline. It returns False after showing an error if any step throws.
    ''' </summary>
    Private Function setCommunication() As Boolean
        '通信設定の取得用関数

        Try
            '通信関連のオブジェクト生成
            commInfo = New clsCommunicationInfo

            commInfo.P_CHAIN_CODE = ChainCode
            commInfo.P_USER_CODE = KeyCode
            commInfo.P_XML_DIR = XmlPath

            ' A new reader is built on each call, so ProtocolKey starts complete again before the
            ' removals below.
            CommXml = New DranoVel.clsCommXml(XmlPath, KeyCode)

            ' Loads the protocol definitions that ProtocolKey and ProtocolNameHash are read from.
            CommXml.initCiDs()
            Dim i As Integer

            cboProtcol.Items.Clear()

            ' Item i of the combo shows the display name of ProtocolKey(i). Later code relies on
            ' this one-to-one index match.
            For i = 0 To CommXml.ProtocolKey.Count - 1

                cboProtcol.Items.Add(CommXml.ProtocolNameHash.Item(CommXml.ProtocolKey.Item(i)))

            Next

            Dim nIndex As Integer

            '結合先・利用会社にACMSが含まれない場合、ACMSリスト表示しない
            nIndex = CommXml.ProtocolKey.IndexOf("JX_PRIVANO")

            ' JXClientApp=1 drops PRIVANO and NEO. Any other value drops ARGO.
            If JXClientApp = 1 Then

                'JXClientがACMSliteのみの場合
                If CommXml.ProtocolKey.Contains("JX_PRIVANO") = True Then
                    ' Each entry is removed from the combo before it is removed from ProtocolKey,
                    ' because the combo index comes from ProtocolKey.IndexOf. Example: keys
                    ' [JX_ARGO, JX_PRIVANO, JX_NEO] with JXClientApp 1 lose index 1 twice and end
                    ' as [JX_ARGO] in both lists.
                    cboProtcol.Items.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_PRIVANO"))
                    CommXml.ProtocolKey.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_PRIVANO"))
                End If
                If CommXml.ProtocolKey.Contains("JX_NEO") = True Then
                    cboProtcol.Items.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_NEO"))
                    CommXml.ProtocolKey.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_NEO"))
                End If
                'ArgoがJXClientのときは、ACMSが表示されない様にする。
            Else
                If CommXml.ProtocolKey.Contains("JX_ARGO") = True Then
                    cboProtcol.Items.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_ARGO"))
                    CommXml.ProtocolKey.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_ARGO"))
                End If
            End If

            ' The saved protocol is shown only when the user file loads and its key has a display
            ' name. Otherwise the combo text stays as it was.
            If CommXml.initUcDs = True Then
                Dim strKey As String
                strKey = CommXml.getUserUseProtocol()
                If CommXml.ProtocolNameHash.Contains(strKey) = True Then

                    cboProtcol.Text = CStr(CommXml.ProtocolNameHash.Item(strKey))
                End If
            End If

            ' Records what the user sees as loaded, for the change test in Button4_Click.
            Protocol = cboProtcol.Text

            Return True

        Catch ex As Exception
            MsgBox("設定情報の読込に失敗しました。" & vbCrLf & ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)


            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sets the send-mode radios from Info. Only "1" selects test; any other value selects
    ''' production for that group.
    ''' </summary>
    Private Function setTestKbn() As Boolean
        '区分設定の取得用関数
        Try
            If Info.TEST_FLG_SHIP = "1" Then
                rbTestKbn_2.Checked = True            'テスト
            Else
                rbTestKbn_1.Checked = True            '本番
            End If

            If Info.TEST_FLG_CLAIM = "1" Then
                rbTestKbn_4.Checked = True            'テスト
            Else
                rbTestKbn_3.Checked = True            '本番
            End If

            Return True

        Catch ex As Exception
            MsgBox("設定情報の読込に失敗しました。" & vbCrLf & ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the shipment panel from Info. CHAIN_SHIPTYPE_DEFAULT 9 disables every shipment control
    ''' without loading values. Otherwise, chain-level flags decide what may be changed and
    ''' user-level values decide what is checked.
    ''' </summary>
    Private Function setShipmentInfo() As Boolean
        '出荷情報取得用関数
        Try

            If Info.CHAIN_SHIPTYPE_DEFAULT = 9 Then
                Me.btnSave_Shipment.Enabled = False
                Me.grpShipmentType.Enabled = False
                Me.grpShipmentPackingCreateCondition.Enabled = False
                Me.grpShipmentSend.Enabled = False
            Else
                '出荷送信利用有無の設定（2012/03/08）
                If Info.CHAIN_SHIPSEND_USED = 0 Then
                    '送信する
                    Me.rdbShipmentSend1.Checked = True
                    Me.grpShipmentSend.Enabled = False
                ElseIf Info.CHAIN_SHIPSEND_USED = 1 Then
                    '送信しない
                    Me.rdbShipmentSend2.Checked = True
                    Me.grpShipmentSend.Enabled = False
                ElseIf Info.CHAIN_SHIPSEND_USED = 2 Then
                    '利用会社側にて変更可(送信する)
                    Me.rdbShipmentSend1.Checked = True
                    Me.grpShipmentSend.Enabled = True
                    Me.rdbShipmentSend1.Enabled = True
                    Me.rdbShipmentSend2.Enabled = True
                ElseIf Info.CHAIN_SHIPSEND_USED = 3 Then
                    '利用会社側にて変更可(送信しない)
                    Me.rdbShipmentSend2.Checked = True
                    Me.grpShipmentSend.Enabled = True
                    Me.rdbShipmentSend1.Enabled = True
                    Me.rdbShipmentSend2.Enabled = True
                End If

                ' A saved user choice of 0 or 1 replaces the chain default set just above.
                If Info.USER_SHIPSEND_USED = 0 Then
                    '送信する
                    Me.rdbShipmentSend1.Checked = True
                ElseIf Info.USER_SHIPSEND_USED = 1 Then
                    '送信しない
                    Me.rdbShipmentSend2.Checked = True
                End If

                ' Each chain type flag enables its type radio only when 0; any other value
                ' disables it.
                If Info.CHAIN_SHIPTYPE_SHIPMENT = 0 Then
                    Me.rdbShipmentType1.Enabled = True
                Else
                    Me.rdbShipmentType1.Enabled = False
                End If

                If Info.CHAIN_SHIPTYPE_NONPACKING = 0 Then
                    Me.rdbShipmentType2.Enabled = True
                Else
                    Me.rdbShipmentType2.Enabled = False
                End If

                If Info.CHAIN_SHIPTYPE_PACKING = 0 Then
                    Me.rdbShipmentType3.Enabled = True
                Else
                    Me.rdbShipmentType3.Enabled = False
                End If

                ' Checking a type fires its CheckedChanged handler, which clears the condition
                ' radios. The condition is therefore applied after this block.
                If Info.USER_SHIPTYPE = 0 Then
                    Me.rdbShipmentType1.Checked = True
                ElseIf Info.USER_SHIPTYPE = 1 Then
                    Me.rdbShipmentType2.Checked = True
                ElseIf Info.USER_SHIPTYPE = 2 Then
                    Me.rdbShipmentType3.Checked = True
                End If

                ' USER_SHIP_CONDITION picks the labels and the checked radio. Values 0 and 9 check
                ' date option 1, and 1 checks date option 2. Values 5, 6 and 7 show the function
                ' labels and check option 1, 3 and 2 respectively.
                If Info.USER_SHIP_CONDITION = 0 Then
                    '設定ファイル未設定時
                    Me.rdbCondition1.Text = c_DirectNM
                    Me.rdbCondition2.Text = c_FinalNM
                    Me.rdbCondition1.Visible = True
                    Me.rdbCondition2.Visible = True
                    Me.rdbCondition3.Visible = False
                    Me.rdbCondition1.Checked = True
                ElseIf Info.USER_SHIP_CONDITION = 1 Then
                    Me.rdbCondition1.Text = c_DirectNM
                    Me.rdbCondition2.Text = c_FinalNM
                    Me.rdbCondition1.Visible = True
                    Me.rdbCondition2.Visible = True
                    Me.rdbCondition3.Visible = False
                    Me.rdbCondition2.Checked = True
                ElseIf Info.USER_SHIP_CONDITION = 5 Then
                    Me.rdbCondition1.Text = c_DaisharinNM
                    Me.rdbCondition2.Text = c_GenbaRyokuNM
                    Me.rdbCondition3.Text = c_FileInputNM
                    Me.rdbCondition1.Visible = True
                    Me.rdbCondition2.Visible = True
                    Me.rdbCondition3.Visible = True
                    Me.rdbCondition1.Checked = True
                ElseIf Info.USER_SHIP_CONDITION = 6 Then
                    Me.rdbCondition1.Text = c_DaisharinNM
                    Me.rdbCondition2.Text = c_GenbaRyokuNM
                    Me.rdbCondition3.Text = c_FileInputNM
                    Me.rdbCondition1.Visible = True
                    Me.rdbCondition2.Visible = True
                    Me.rdbCondition3.Visible = True
                    Me.rdbCondition3.Checked = True
                ElseIf Info.USER_SHIP_CONDITION = 7 Then
                    Me.rdbCondition1.Text = c_DaisharinNM
                    Me.rdbCondition2.Text = c_GenbaRyokuNM
                    Me.rdbCondition3.Text = c_FileInputNM
                    Me.rdbCondition1.Visible = True
                    Me.rdbCondition2.Visible = True
                    Me.rdbCondition3.Visible = True
                    Me.rdbCondition2.Checked = True
                ElseIf Info.USER_SHIP_CONDITION = 9 Then
                    Me.rdbCondition1.Text = c_DirectNM
                    Me.rdbCondition2.Text = c_FinalNM
                    Me.rdbCondition1.Visible = True
                    Me.rdbCondition2.Visible = True
                    Me.rdbCondition3.Visible = False
                    Me.rdbCondition1.Checked = True
                End If

            End If

            '関数の正常交了
            Select Case Info.USER_SHIP_CONDITION
                '2016.4.15 コード見直し修正
                Case 6, 5, 7     'quateRen20150612
                    ' For function conditions, the screen XML can hide individual options. This
                    ' runs even when the shipment controls were disabled above.
                    If scr.getExtraValueNonErr("rdbCondition1_VISIBLE") = "FALSE" Then
                        Me.rdbCondition1.Visible = False
                    Else
                        Me.rdbCondition1.Visible = True
                    End If
                    If scr.getExtraValueNonErr("rdbCondition2_VISIBLE") = "FALSE" Then
                        Me.rdbCondition2.Visible = False
                    Else
                        Me.rdbCondition2.Visible = True
                    End If
                    If scr.getExtraValueNonErr("rdbCondition3_VISIBLE") = "FALSE" Then
                        Me.rdbCondition3.Visible = False
                    Else
                        Me.rdbCondition3.Visible = True
                    End If
            End Select                                                           'quateRen20150612

            ' Reached only when no exception occurred while loading.
            setShipmentInfo = True
        Catch ex As Exception
            MsgBox("設定情報の読込に失敗しました。" & vbCrLf & ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)

            setShipmentInfo = False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the confirmed-shipment query returns no rows for the current chain and
    ''' user. The engine name, SQL id and table name come from the screen XML. The engine is started
    ''' if it is not running. An exception shows an error and returns False.
    ''' </summary>
    Private Function checkShipmentFix() As Boolean
        Try
            Dim strEng As String
            Dim strSql As String
            Dim strTable As String
            Dim ds As New DataSet
            strEng = scr.getExtraValue("ENGINE_NAME")                               'quateRen20150603
            strSql = scr.getExtraValue("DATA_OUT_SQL_ID")                           'quateRen20150603
            strTable = scr.getExtraValue("DATA_OUT_TABLE")                          'quateRen20150603

            Dim beng As ZenmeRa.clsBaseEngine = Info.DBECTL.getEngine(strEng)
            ' Starts the named engine on demand, so the query below can run.
            If beng.engineStatus = False Then
                beng.engineStart(True)
            End If

            Dim WHERECND As New WeldeVio.IT2EXHashTable
            Dim HAVINGCND As New WeldeVio.IT2EXHashTable

            ' Restricts the query to the logged-in chain and user codes on the configured table.
            scr.setDBWhereHashChainCode(strTable, WHERECND)                         'quateRen20150603
            scr.setDBWhereHashUserCode(strTable, WHERECND)                          'quateRen20150603
            beng.getDataDataSet(ds, strSql, WHERECND, HAVINGCND)
            ' Reads the first result table; any row means confirmed, unsent shipment data exists.
            If ds.Tables(0).Rows.Count = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("出荷確定データのチェックに失敗しました" & vbCrLf & ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same test as checkShipmentFix, but uses the PICKING_DATA_OUT_SQL_ID and
    ''' PICKING_DATA_OUT_TABLE settings. Its error box is titled with DISPLAY_NAME instead of the
    ''' form caption.
    ''' </summary>
    Private Function checkPickShipmentFix() As Boolean
        Try
            Dim strEng As String
            Dim strSql As String
            Dim strTable As String
            Dim ds As New DataSet
            strEng = scr.getExtraValue("ENGINE_NAME")
            strSql = scr.getExtraValue("PICKING_DATA_OUT_SQL_ID")
            strTable = scr.getExtraValue("PICKING_DATA_OUT_TABLE")

            Dim beng As ZenmeRa.clsBaseEngine = Info.DBECTL.getEngine(strEng)
            If beng.engineStatus = False Then
                beng.engineStart(True)
            End If

            Dim WHERECND As New WeldeVio.IT2EXHashTable
            Dim HAVINGCND As New WeldeVio.IT2EXHashTable

            scr.setDBWhereHashChainCode(strTable, WHERECND)
            scr.setDBWhereHashUserCode(strTable, WHERECND)
            beng.getDataDataSet(ds, strSql, WHERECND, HAVINGCND)
            If ds.Tables(0).Rows.Count = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("出荷確定データのチェックに失敗しました" & vbCrLf & ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return False
        End Try

    End Function

End Class
