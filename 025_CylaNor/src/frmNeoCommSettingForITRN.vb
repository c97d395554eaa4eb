''' <summary>
''' Edits the communication settings of one chain and user pair, held in a clsNeoSetInfo object.
''' ShowDisplay builds a new NeoInfo and NeoProc, loads the stored values through getNeoSettingInfo,
''' and merges in receive, send and flow definitions taken from the passed DataSet. setDisplay then
''' copies those values into the controls. Saving runs InputCheck, copies the controls back into
''' NeoInfo, calls setNeoAllSettingInfo and reloads. Cancel only reloads, so any edits are thrown
''' away. The CheckedChanged handlers just enable or disable the inputs that belong to each checkbox
''' or radio button.
''' </summary>
Public Class frmNeoCommSettingForITRN
    Inherits System.Windows.Forms.Form

    '内部で利用する設定クラス
    Private NeoInfo As clsNeoSetInfo    '設定してほしい情報格納クラス
    ''' <summary>
    ''' NeoInfo and NeoProc stay Nothing until ShowDisplay first runs from OnLoad, and every later
    ''' ShowDisplay replaces both. Save and Button1 both expect them to be set.
    ''' </summary>
    Private NeoProc As clsNeoSetInterface   'INIファイル取得処理クラス
    Private LOG As clsLogger    'ログ出力クラス

    Private ChainCode As String
    Private UserCode As String
    Private UserKey As String

    'ユーザー設定
    Private XmlDs As DataSet 'ユーザー設定ファイル

    '初期表示情報
    Private DefaultURL As String
    ''' <summary>
    ''' These three defaults are filled from the first CHAIN_INFO row in ShowDisplay. setDisplay
    ''' uses them only when the matching stored value is empty.
    ''' </summary>
    Private DefaultUserURI As String
    Private DefaultUserSpec As String

    Sub New(ByVal paraChainCode As String, ByVal paraUserCode As String, ByVal paraDs As DataSet)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'インスタンス生成
        LOG = New clsLogger()
        '初期表示情報取得
        ChainCode = paraChainCode
        UserCode = paraUserCode
        ' Joins the two codes with an underscore, so chain "C01" and user "U9" give "C01_U9".
        ' ShowDisplay uses this key both as NeoInfo.User and as the argument to getNeoSettingInfo.
        UserKey = ChainCode & "_" & UserCode
        ' The DataSet is read again on every ShowDisplay. If it has any table at all, it must
        ' contain CHAIN_INFO and BMS_SCHEMA_INFO.
        XmlDs = paraDs
    End Sub

    ''' <summary>
    ''' Any button on this toolbar closes the form without saving.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox("想定外エラーが発生しました。(" & ex.Message & ")" & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' This also fires when setDisplay changes Checked, so reloaded settings set the credential
    ''' fields to match. No event fires when the value does not change.
    ''' </summary>
    Private Sub chkBasic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBasic.CheckedChanged
        Try
            If chkBasic.Checked Then
                txtBasicPass.Enabled = True
                txtBasicUser.Enabled = True
            Else
                txtBasicPass.Enabled = False
                txtBasicUser.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' The link label is switched along with the text fields, so the file dialog can only be opened
    ''' while a client certificate is selected.
    ''' </summary>
    Private Sub chkClient_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkClient.CheckedChanged
        Try
            If chkClient.Checked Then
                txtClientCertFile.Enabled = True
                txtClientPass.Enabled = True
                lnkClientPath.Enabled = True
            Else
                txtClientCertFile.Enabled = False
                txtClientPass.Enabled = False
                lnkClientPath.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub lnkClientPath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkClientPath.LinkClicked
        Try
            ' Clearing FileName first stops an earlier pick from carrying over. The current text
            ' is preloaded only when it names a file that exists.
            OpenFileDialog1.FileName = ""
            If txtClientCertFile.Text <> String.Empty Then
                If IO.File.Exists(txtClientCertFile.Text) Then
                    OpenFileDialog1.FileName = txtClientCertFile.Text
                End If
            End If
            OpenFileDialog1.ShowDialog()
            ' The dialog result is not checked. On Cancel, FileName keeps its preloaded value, so
            ' the text box gets the same path back, or is left as it was when nothing was
            ' preloaded.
            If OpenFileDialog1.FileName <> String.Empty Then
                txtClientCertFile.Text = OpenFileDialog1.FileName
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Only the change to checked acts here. Unchecking does nothing, so grpUserProxy follows
    ''' whichever of this handler and rdoUserProxy_CheckedChanged last saw its radio checked.
    ''' </summary>
    Private Sub rdoIEproxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoIEproxy.CheckedChanged
        Try
            If rdoIEproxy.Checked Then
                grpUserProxy.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub rdoUserProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoUserProxy.CheckedChanged
        Try
            If rdoUserProxy.Checked Then
                grpUserProxy.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' The server, user and password fields are enabled only while user proxy settings are ticked.
    ''' InputCheck requires only the server.
    ''' </summary>
    Private Sub chkUserProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUserProxy.CheckedChanged
        Try
            If chkUserProxy.Checked Then
                txtProxyServer.Enabled = True
                txtProxyUser.Enabled = True
                txtProxyPass.Enabled = True
            Else
                txtProxyServer.Enabled = False
                txtProxyUser.Enabled = False
                txtProxyPass.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


    ''' <summary>
    ''' リストの保存・キャンセルのボタンが押されたときにイベント処理を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' The position of the clicked button decides the action: 0 saves and 1 cancels. Any
            ' other index does nothing.
            Select Case ToolBar2.Buttons.IndexOf(e.Button)
                Case 0  '保存
                    Call saveButtonAction()
                Case 1  'キャンセル
                    Call cancelButtonAction()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' ツールバー「保存」クリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub saveButtonAction()

        Try
            '入力チェック
            If InputCheck() > 0 Then
                Exit Sub
            End If

            '該当パラメータの保存処理
            NeoInfo.HostURL = txtURL.Text
            NeoInfo.UserURI = txtUserURI.Text
            NeoInfo.UserSpecification = txtUserSpec.Text
            NeoInfo.SelfURI = txtSelfURI.Text
            NeoInfo.SelfSpecification = txtSelfSpec.Text
            ' When the checkbox is off, the user and password are blanked rather than kept. As a
            ' result, a later reload shows empty fields.
            If chkBasic.Checked Then
                NeoInfo.HttpBasicUsed = True
                NeoInfo.httpBasicUser = txtBasicUser.Text
                NeoInfo.httpBasicPass = txtBasicPass.Text
            Else
                NeoInfo.HttpBasicUsed = False
                NeoInfo.httpBasicUser = ""
                NeoInfo.httpBasicPass = ""
            End If
            If chkClient.Checked Then
                NeoInfo.SSLCertUsed = True
                NeoInfo.SSLCertFilePath = txtClientCertFile.Text
                NeoInfo.SSLCertPass = txtClientPass.Text
            Else
                NeoInfo.SSLCertUsed = False
                NeoInfo.SSLCertFilePath = ""
                NeoInfo.SSLCertPass = ""
            End If
            ' The proxy choice is stored as a code. The IE radio gives 0, the user radio with
            ' chkUserProxy ticked gives 1, and the user radio unticked gives 9. setDisplay
            ' reverses this, so 1 and 9 select rdoUserProxy and any other value selects
            ' rdoIEproxy.
            If rdoIEproxy.Checked Then
                NeoInfo.ProxyMode = 0
                NeoInfo.ProxyServer = ""
                NeoInfo.ProxyUser = ""
                NeoInfo.ProxyPass = ""
            Else
                If chkUserProxy.Checked Then
                    NeoInfo.ProxyMode = 1
                    NeoInfo.ProxyServer = txtProxyServer.Text
                    NeoInfo.ProxyUser = txtProxyUser.Text
                    NeoInfo.ProxyPass = txtProxyPass.Text
                Else
                    NeoInfo.ProxyMode = 9
                    NeoInfo.ProxyServer = ""
                    NeoInfo.ProxyUser = ""
                    NeoInfo.ProxyPass = ""
                End If
            End If


            '保存処理
            NeoProc.setNeoAllSettingInfo()

            '完了表示
            MsgBox("登録が完了しました", MsgBoxStyle.Information, Me.Text)

            '再表示
            ShowDisplay()
        Catch exp As Exception
            ' A failure in setNeoAllSettingInfo or in the reload lands here and skips the success
            ' message. The values already copied stay in NeoInfo until the next ShowDisplay
            ' replaces it.
            MsgBox("想定外エラーが発生しました。(" & exp.Message & ")" & vbCrLf & exp.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' ツールバー「キャンセル」クリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cancelButtonAction()

        Try
            Dim ans As MsgBoxResult
            ' Any answer other than Yes leaves the edited controls as they are.
            ans = MsgBox("入力された値を反映せずに元の状態へ戻します。よろしいですか", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text)
            If ans <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            '再表示
            ShowDisplay()
        Catch ex As Exception

            MsgBox("想定外エラーが発生しました。(" & ex.Message & ")" & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InputCheck() As Integer

        Try
            ' Checks run in a fixed order, and the first failure returns at once, so each save
            ' attempt shows at most one message. Each message is built from the label text of the
            ' field.
            If txtURL.Text = String.Empty Then
                MsgBox(lblURL.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            End If
            If txtUserURI.Text = String.Empty Then
                MsgBox(lblUserURI.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            End If
            If txtUserSpec.Text = String.Empty Then
                MsgBox(lblUserSpec.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            End If
            If txtSelfURI.Text = String.Empty Then
                MsgBox(lblSelfURI.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            End If
            If txtSelfSpec.Text = String.Empty Then
                MsgBox(lblSelfSpec.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            End If
            If chkBasic.Checked Then
                If txtBasicUser.Text = String.Empty Then
                    MsgBox(lblBasicUser.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If
                If txtBasicPass.Text = String.Empty Then
                    MsgBox(lblBasicPass.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If
            End If
            If chkClient.Checked Then
                If txtClientCertFile.Text = String.Empty Then
                    MsgBox(lblClientFilePath.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If
                ' Existence is checked at save time, so a file deleted after it was picked still
                ' blocks the save.
                If Not IO.File.Exists(txtClientCertFile.Text) Then
                    MsgBox(lblClientFilePath.Text & "に入力されたファイルが存在しません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If

                If txtClientPass.Text = String.Empty Then
                    MsgBox(lblClientPass.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If
            End If
            ' The server is required only when both the user proxy radio and its checkbox are on.
            ' The proxy user and password may stay empty.
            If rdoUserProxy.Checked = True And chkUserProxy.Checked = True Then
                If txtProxyServer.Text = String.Empty Then
                    MsgBox(lblProxyServer.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If
            End If
            Return 0
        Catch ex As Exception
            ' The exception is rethrown to saveButtonAction, whose handler shows it.
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Opens the data setting dialog with the current NeoInfo instance. Using disposes the dialog
    ''' after its modal run ends.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            'データ種詳細設定画面呼び出し
            '情報設定（情報先渡し）
            Using defDlg As New frmNeoDataSettingForITRN(NeoInfo)
                defDlg.ShowDialog()
            End Using
        Catch ex As Exception
            MsgBox("想定外エラーが発生しました。(" & ex.Message & ")" & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Errors from ShowDisplay are reported here. The form then stays open with whatever controls
    ''' were filled before the failure.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try

            '画面表示
            ShowDisplay()

        Catch exp As Exception
            MsgBox("想定外エラーが発生しました。(" & exp.Message & ")" & vbCrLf & exp.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


    ''' <summary>
    ''' 画面表示機能
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowDisplay()
        Try
            ' A new instance every time is what lets cancel and the post-save reload discard
            ' unsaved control edits.
            NeoInfo = New clsNeoSetInfo
            '情報設定
            NeoInfo.InstallFolder = New Uri(IO.Path.Combine(LOG.getMyPath, "..\ACMSliteNeo")).LocalPath
            NeoInfo.SystemName = "ITRN"
            NeoInfo.NeoVersion = "1.0.0.0"
            ' This must be set before NeoProc is built, so the interface sees the user key in
            ' NeoInfo.
            NeoInfo.User = UserKey
            'インターフェース生成
            NeoProc = New clsNeoSetInterface(NeoInfo)
            'ACMSliteNeoコントロールユーティリティ用InfoにACMSliteNeo設定ファイルから読み込んだ数値を設定
            NeoProc.getNeoSettingInfo(UserKey)

            ' Tables.Count is tested as a Boolean, so any nonzero count enters the block. An empty
            ' DataSet skips all merging and leaves the default URL fields as they were.
            If XmlDs.Tables.Count Then

                '初期表示情報
                DefaultURL = XmlDs.Tables("CHAIN_INFO").Rows(0).Item("ENDPOINT_URL")
                DefaultUserURI = XmlDs.Tables("CHAIN_INFO").Rows(0).Item("USER_URI")
                DefaultUserSpec = XmlDs.Tables("CHAIN_INFO").Rows(0).Item("USER_Specification")

                '受信処理
                'データ種別設定情報の設定
                Dim BMSList As New Hashtable
                'BMSデータ設定
                Dim Events As DataRow
                Dim SendList_C() As DataRow 'テーブル作成
                Dim SendList_I() As DataRow 'テーブル作成
                Dim NewReceive As clsNeoSetInfo.RECEIVE_DEFINE
                Dim mySendData As clsNeoSetInfo.SEND_DEFINE
                Dim myFlowData As clsNeoSetInfo.FLOW_DEFINE

                '受信データ
                SendList_C = XmlDs.Tables("BMS_SCHEMA_INFO").Select("SND_RCV_MODE='0'")
                ' Rows with SND_RCV_MODE '0' become receive definitions, and '1' rows below become
                ' send definitions.
                For Each Events In SendList_C

                    '存在チェック
                    NewReceive = NeoInfo.getReceiveDefine(Events.Item("DATA_ID"))
                    ' A definition that is missing or has an empty RecvDataID is created new with
                    ' its ID from DATA_ID. Otherwise the existing ID is kept and the other fields
                    ' are refreshed from the row.
                    If (IsNothing(NewReceive)) Or NewReceive.RecvDataID = String.Empty Then
                        NewReceive = New clsNeoSetInfo.RECEIVE_DEFINE

                        'データ種、フォーマット等
                        NewReceive.RecvDataID = Events.Item("DATA_ID")
                        NewReceive.DocumentType = Events.Item("DocumentType")
                        NewReceive.FormatType = Events.Item("DocumentFormat")
                        ' Each data type gets a work file named after its DATA_ID, under the
                        ' wk\data\NeoWork folder next to the program folder.
                        NewReceive.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & Events("DATA_ID"))).LocalPath
                        ' Only the first child row of the BMS_SCHEMA_INFO_VERSION relation is
                        ' used. With no child row, the BMS version and flow entry are left unset.
                        Dim IncidentRows As DataRow() = Events.GetChildRows("BMS_SCHEMA_INFO_VERSION")
                        If IncidentRows.Length Then
                            NewReceive.BMSversion = IncidentRows(0).Item("VALUE")
                            If Not IncidentRows(0).Item("VALUE") = String.Empty Then
                                ' The key joins DATA_ID and version, so "D01" and "3.0" give
                                ' "D01_3.0", and it maps to the absolute map file path.
                                ' Hashtable.Add throws on a repeated key, which ends ShowDisplay.
                                BMSList.Add(Events.Item("DATA_ID") & "_" & IncidentRows(0).Item("VALUE"), New Uri(IO.Path.Combine(LOG.getMyPath, "..\" & IncidentRows(0).Item("MAP_FILE_PATH"))).LocalPath)
                            End If
                        End If

                        '情報設定
                        NeoInfo.setReceiveDefine(NewReceive)
                    Else
                        'データ種、フォーマット等
                        NewReceive.DocumentType = Events.Item("DocumentType")
                        NewReceive.FormatType = Events.Item("DocumentFormat")
                        ' The existing-definition branch refreshes the same fields as the new
                        ' branch and registers a map file in the same way.
                        NewReceive.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & Events("DATA_ID"))).LocalPath
                        Dim IncidentRows As DataRow() = Events.GetChildRows("BMS_SCHEMA_INFO_VERSION")
                        If IncidentRows.Length Then
                            NewReceive.BMSversion = IncidentRows(0).Item("VALUE")
                            If Not IncidentRows(0).Item("VALUE") = String.Empty Then
                                BMSList.Add(Events.Item("DATA_ID") & "_" & IncidentRows(0).Item("VALUE"), New Uri(IO.Path.Combine(LOG.getMyPath, "..\" & IncidentRows(0).Item("MAP_FILE_PATH"))).LocalPath)
                            End If
                        End If

                        '情報設定
                        NeoInfo.setReceiveDefine(NewReceive)
                    End If
                Next

                '送信データ
                SendList_I = XmlDs.Tables("BMS_SCHEMA_INFO").Select("SND_RCV_MODE='1'")
                For Each Events In SendList_I

                    '存在チェック
                    mySendData = NeoInfo.getSendDefine(Events.Item("DATA_ID"))
                    ' This mirrors the receive loop, with SendDataID as the emptiness test for
                    ' reusing a stored definition.
                    If (IsNothing(mySendData)) Or mySendData.SendDataID = String.Empty Then
                        mySendData = New clsNeoSetInfo.SEND_DEFINE

                        'データ種、フォーマット等
                        mySendData.SendDataID = Events.Item("DATA_ID")
                        mySendData.DocumentType = Events.Item("DocumentType")
                        mySendData.FormatType = Events.Item("DocumentFormat")
                        mySendData.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & Events("DATA_ID"))).LocalPath
                        Dim IncidentRows As DataRow() = Events.GetChildRows("BMS_SCHEMA_INFO_VERSION")
                        If IncidentRows.Length Then
                            mySendData.BMSversion = IncidentRows(0).Item("VALUE")
                            If Not IncidentRows(0).Item("VALUE") = String.Empty Then
                                BMSList.Add(Events.Item("DATA_ID") & "_" & IncidentRows(0).Item("VALUE"), New Uri(IO.Path.Combine(LOG.getMyPath, "..\" & IncidentRows(0).Item("MAP_FILE_PATH"))).LocalPath)
                            End If
                        End If

                        '情報設定
                        NeoInfo.setSendDefine(mySendData)
                    Else
                        'データ種、フォーマット等
                        mySendData.DocumentType = Events.Item("DocumentType")
                        mySendData.FormatType = Events.Item("DocumentFormat")
                        ' The send work file shares the NeoWork folder and the DATA_ID naming with
                        ' receive files.
                        mySendData.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & Events("DATA_ID"))).LocalPath
                        Dim IncidentRows As DataRow() = Events.GetChildRows("BMS_SCHEMA_INFO_VERSION")
                        If IncidentRows.Length Then
                            mySendData.BMSversion = IncidentRows(0).Item("VALUE")
                            If Not IncidentRows(0).Item("VALUE") = String.Empty Then
                                BMSList.Add(Events.Item("DATA_ID") & "_" & IncidentRows(0).Item("VALUE"), New Uri(IO.Path.Combine(LOG.getMyPath, "..\" & IncidentRows(0).Item("MAP_FILE_PATH"))).LocalPath)
                            End If
                        End If

                        '情報設定
                        NeoInfo.setSendDefine(mySendData)
                    End If
                Next

                'フロー定義読み込み
                For Each cnt As Object In BMSList.Keys
                    '存在チェック
                    myFlowData = NeoInfo.getFlowDefine("ITRN_" & cnt)
                    ' A flow is added only when none exists or its AnyFilePath is empty. An
                    ' existing flow keeps its stored path even if the map path in the DataSet has
                    ' changed. The names are prefixed, so the key "D01_3.0" becomes
                    ' "ITRN_D01_3.0".
                    If (IsNothing(myFlowData)) Or myFlowData.AnyFilePath = String.Empty Then
                        myFlowData = New clsNeoSetInfo.FLOW_DEFINE
                        myFlowData.AnyName = "ITRN_" & cnt
                        myFlowData.FlowName = "ITRN_" & cnt
                        myFlowData.AnyFilePath = BMSList(cnt)
                        '情報設定
                        NeoInfo.setFlowDefine(myFlowData)
                    End If
                Next
            End If

            ' This runs whether or not the DataSet had tables, so stored values are always shown.
            Call setDisplay()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 設定情報の表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setDisplay()
        Try
            '基本情報
            If NeoInfo.HostURL = String.Empty Then
                txtURL.Text = DefaultURL
            Else
                txtURL.Text = NeoInfo.HostURL
            End If
            If NeoInfo.UserURI = String.Empty Then
                txtUserURI.Text = DefaultUserURI
            Else
                txtUserURI.Text = NeoInfo.UserURI
            End If
            If NeoInfo.UserSpecification = String.Empty Then
                txtUserSpec.Text = DefaultUserSpec
            Else
                txtUserSpec.Text = NeoInfo.UserSpecification
            End If
            ' The self URI and specification have no default and show exactly what was stored.
            txtSelfURI.Text = NeoInfo.SelfURI
            txtSelfSpec.Text = NeoInfo.SelfSpecification

            'ベーシック認証設定
            If NeoInfo.HttpBasicUsed Then
                chkBasic.Checked = True
            Else
                chkBasic.Checked = False
            End If
            ' Stored credentials are shown even when the checkbox is off. Saving blanks them in
            ' that case anyway.
            txtBasicUser.Text = NeoInfo.httpBasicUser
            txtBasicPass.Text = NeoInfo.httpBasicPass

            '証明書設定
            If NeoInfo.SSLCertUsed Then
                chkClient.Checked = True
            Else
                chkClient.Checked = False
            End If
            txtClientCertFile.Text = NeoInfo.SSLCertFilePath
            txtClientPass.Text = NeoInfo.SSLCertPass

            'プロキシ設定
            Select Case NeoInfo.ProxyMode
                ' Code 1 ticks chkUserProxy and code 9 unticks it. Both select rdoUserProxy, and
                ' the CheckedChanged handlers then set which fields are enabled.
                Case 1
                    rdoUserProxy.Checked = True
                    chkUserProxy.Checked = True
                Case 9
                    rdoUserProxy.Checked = True
                    chkUserProxy.Checked = False
                Case Else
                    rdoIEproxy.Checked = True
            End Select
            txtProxyServer.Text = NeoInfo.ProxyServer
            txtProxyUser.Text = NeoInfo.ProxyUser
            txtProxyPass.Text = NeoInfo.ProxyPass

        Catch ex As Exception
            ' Errors are rethrown to the caller, which is OnLoad, saveButtonAction or
            ' cancelButtonAction, and each of those shows its own message.
            Throw ex
        End Try
    End Sub

End Class
