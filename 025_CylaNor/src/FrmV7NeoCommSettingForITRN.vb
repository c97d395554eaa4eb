' Shows, checks and saves the communication settings for one chain code and user code pair. The
' constructor only stores the codes and the dataset. OnLoad calls ShowDisplay, which builds a
' fresh clsNeoSetInfo and clsNeoSetInterface, loads the stored settings for the user key, merges
' receive, send and flow definitions from XML data, and hands off to setDisplay to fill the
' controls. Save runs InputCheck, then SpaceCheck, copies the controls back into NeoInfo, copies a
' newly chosen certificate file, writes through NeoProc, and reloads. CertFileFlag carries
' InputCheck's certificate decision to the save step, so the two must run in that order.
Imports CylaNor.clsNeoSetInfo

Public Class FrmV7NeoCommSettingForITRN

    'メンバ定数定義定数
#Region "メンバ定数定義定数"

#End Region

    'メンバ変数定義
#Region "メンバ変数定義"
    ''' <summary>
    ''' Replaced by a new instance on every ShowDisplay call. It holds both the values shown on
    ''' screen and the receive, send and flow definitions, and it is also handed to the data-setting
    ''' dialog.
    ''' </summary>
    Private NeoInfo As clsNeoSetInfo        '通信情報クラス
    ''' <summary>
    ''' Built around the current NeoInfo in ShowDisplay and used to load and write that instance, so
    ''' it must be recreated whenever NeoInfo is replaced.
    ''' </summary>
    Private NeoProc As clsNeoSetInterface   '通信IFクラス
    Private LOG As clsLogger
    Private ChainCode As String '連携基盤コード
    Private UserCode As String  'ユーザコード
    Private UserKey As String   '連携基盤コードユーザコード
    ''' <summary>
    ''' Read only in ShowDisplay. A dataset with no tables skips the defaults and the definition
    ''' merge. Otherwise it needs CHAIN_INFO with at least one row, and for chain codes other than
    ''' the two special ones it also needs BMS_SCHEMA_INFO.
    ''' </summary>
    Private XmlDs As DataSet    'イベント時の登録情報格納用
    ''' <summary>
    ''' The three Default fields are fallbacks that setDisplay shows when the stored value is empty.
    ''' DefaultURL is also the required prefix when the edit-ban file exists. They are only assigned
    ''' when XmlDs has tables, so until then they stay Nothing.
    ''' </summary>
    Private DefaultURL As String
    Private DefaultUserURI As String
    Private DefaultUserSpec As String
    ''' <summary>
    ''' Set by InputCheck and read by saveButtonAction. True means the text box names an existing
    ''' file that has to be copied into the Cert folder; False means the text box holds the name
    ''' already registered there.
    ''' </summary>
    Private CertFileFlag As Boolean = False
#End Region

    'コンストラクタ
    Public Sub New(ByVal paraChainCode As String, ByVal paraUserCode As String, ByVal paraDs As DataSet)
        ' Only stores its arguments; all loading waits for OnLoad, so the designer controls exist
        ' before ShowDisplay writes to them.
        MyBase.New()
        Call InitializeComponent()
        LOG = New clsLogger
        ChainCode = paraChainCode
        UserCode = paraUserCode
        ' The key that settings are stored under is chain code and user code joined by an
        ' underscore, so chain "C1" with user "U9" gives "C1_U9".
        UserKey = ChainCode & "_" & UserCode
        XmlDs = paraDs
    End Sub

    'ＣＬＯＳボタン押下時イベント
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
    Handles ToolBar1.ButtonClick
        Try
            ' Closes without saving; edits that are still on screen are dropped.
            Me.Close()
        Catch ex As Exception
            MsgBox("想定外エラーが発生しました。(" & ex.Message & ")" & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' The user and password boxes keep their text while disabled. Save clears the stored values
    ''' when the box is unchecked, so only the stored copy is lost.
    ''' </summary>
    Private Sub chkBasic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBasic.CheckedChanged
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
    ''' Enables or disables the certificate path box, its password and the browse link together,
    ''' matching the chkClient.Checked condition that InputCheck and SpaceCheck test.
    ''' </summary>
    Private Sub chkClient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClient.CheckedChanged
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

    ''' <summary>
    ''' Opens the file dialog for choosing a client certificate and writes the chosen full path into
    ''' the text box, which InputCheck later treats as a new file to copy.
    ''' </summary>
    Private Sub lnkClientPath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkClientPath.LinkClicked
        Try
            OpenFileDialog1.FileName = ""
            If txtClientCertFile.Text <> String.Empty Then
                ' Pre-selects the current path only when it is an existing file. A bare stored
                ' name, or a name that does not exist, leaves the dialog with an empty file name.
                If System.IO.File.Exists(txtClientCertFile.Text) Then
                    OpenFileDialog1.FileName = txtClientCertFile.Text
                End If
            End If
            OpenFileDialog1.ShowDialog()
            ' The dialog result is not checked. On cancel, FileName keeps the preset value or
            ' stays empty, so the text box ends up unchanged or holding the same path.
            If OpenFileDialog1.FileName <> String.Empty Then
                txtClientCertFile.Text = OpenFileDialog1.FileName
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the radio button that becomes unchecked and for the one that
    ''' becomes checked. Each handler acts only when its own button turns on, so the pair leaves
    ''' grpUserProxy enabled only in user-proxy mode.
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

    ''' <summary>
    ''' Counterpart of rdoIEproxy_CheckedChanged; it enables the proxy group when user proxy is
    ''' chosen.
    ''' </summary>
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
    ''' Turns the three proxy fields on or off together. Save and the checks only read them when
    ''' both rdoUserProxy and this box are checked.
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

    '保存ボタン、キャンセルボタン押下時共通イベント
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
    Handles ToolBar2.ButtonClick
        Try
            ' The action is chosen by the button's position in ToolBar2, with 0 for save and 1 for
            ' cancel; any other button does nothing. Reordering the toolbar buttons changes which
            ' action runs.
            Select Case ToolBar2.Buttons.IndexOf(e.Button)
                Case 0
                    '保存
                    Call saveButtonAction()
                Case 1
                    'キャンセル
                    Call cancelButtonAction()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '通信設定保存ボタン押下時処理
    Private Sub saveButtonAction()
        Try
            ' InputCheck shows its own message and returns 1 on the first failure, so this only
            ' needs to stop here. It also sets CertFileFlag, which the certificate step below
            ' relies on.
            If InputCheck() > 0 Then
                Exit Sub
            End If
            ' Runs after InputCheck, so the required fields are known to be non-empty, which
            ' CheckSpace depends on.
            If Not SpaceCheck() Then
                Exit Sub
            End If
            '入力エラー処理終了

            '情報クラスへの登録
            NeoInfo.HostURL = txtURL.Text
            ' The text is copied as typed. SpaceCheck has already rejected leading or trailing
            ' half-width and full-width spaces.
            NeoInfo.UserURI = txtUserURI.Text
            NeoInfo.UserSpecification = txtUserSpec.Text
            NeoInfo.SelfURI = txtSelfURI.Text
            NeoInfo.SelfSpecification = txtSelfSpec.Text

            '認証
            If chkBasic.Checked Then
                ' When basic authentication is off, the user name and password are cleared, so no
                ' old credentials stay in the saved settings.
                NeoInfo.HttpBasicUsed = True
                NeoInfo.httpBasicUser = txtBasicUser.Text
                NeoInfo.httpBasicPass = txtBasicPass.Text
            Else
                NeoInfo.HttpBasicUsed = False
                NeoInfo.httpBasicUser = ""
                NeoInfo.httpBasicPass = ""
            End If

            'クライアント認証
            If chkClient.Checked Then
                ' SSLCertUsed is set before the copy. A failed copy exits before anything is
                ' written, so the change stays only in the in-memory NeoInfo.
                NeoInfo.SSLCertUsed = True
                'ファイル選択された場合に処理
                If CertFileFlag Then
                    Dim CertFolder As String
                    Dim fileName As String
                    ' Only the file name is stored, relative to InstallFolder\Cert. For example,
                    ' "D:\keys\client.pfx" is copied to InstallFolder\Cert\client.pfx and saved as
                    ' "client.pfx".
                    CertFolder = IO.Path.Combine(NeoInfo.InstallFolder, "Cert")
                    fileName = IO.Path.GetFileName(txtClientCertFile.Text)
                    Try
                        ' Overwrite is allowed because InputCheck has already asked the user to
                        ' confirm when a file with the same name exists in the Cert folder.
                        System.IO.File.Copy(txtClientCertFile.Text, IO.Path.Combine(CertFolder, fileName), True)
                    Catch ex As Exception
                        MsgBox(lblClientFilePath.Text + "に入力されたファイルのコピーに失敗しました" + vbCrLf + _
                               "対象ファイルがアクセス可能であることをご確認ください" + vbCrLf + _
                               "※対象ファイルが問題ない場合、一時的にコピーができない状態である可能性があるため、ＰＣを再起動後に再実施してください", _
                               MsgBoxStyle.Critical, Me.Text)
                        ' Leaves before setNeoAllSettingInfo, so nothing is written to storage
                        ' when the certificate could not be copied.
                        Exit Sub
                    End Try
                    ' Stores just the file name, matching the bare names that InputCheck looks up
                    ' in the Cert folder.
                    NeoInfo.SSLCertFilePath = fileName
                End If
                NeoInfo.SSLCertPass = txtClientPass.Text
            Else
                NeoInfo.SSLCertUsed = False
                NeoInfo.SSLCertFilePath = ""
                NeoInfo.SSLCertPass = ""
            End If

            'プロキシ
            'IE設定利用/個別設定による保存処理切り分け
            If rdoIEproxy.Checked Then
                ' Proxy modes follow the mapping used in setDisplay: 0 means IE settings, 1 means
                ' individual settings and 9 means no proxy. Every branch clears or fills all three
                ' proxy fields so no stale values remain.
                NeoInfo.ProxyMode = 0
                NeoInfo.ProxyServer = ""
                NeoInfo.ProxyUser = ""
                NeoInfo.ProxyPass = ""
            Else
                If chkUserProxy.Checked Then
                    ' Proxy user and password may be empty here; only the server is required by
                    ' InputCheck.
                    NeoInfo.ProxyMode = 1
                    NeoInfo.ProxyServer = txtProxyServer.Text
                    NeoInfo.ProxyUser = txtProxyUser.Text
                    NeoInfo.ProxyPass = txtProxyPass.Text
                Else
                    'ＩＥ設定/個別設定ともオフの場合、プロキシなしの保存処理行うための設定
                    NeoInfo.ProxyMode = 9
                    ' Mode 9 is reached when the user-proxy radio button is chosen but its
                    ' checkbox is off.
                    NeoInfo.ProxyServer = ""
                    NeoInfo.ProxyUser = ""
                    NeoInfo.ProxyPass = ""
                End If
            End If

            'レジストリ書き込み
            Call NeoProc.setNeoAllSettingInfo()

            ' Shown only if the write above did not throw; any exception jumps to the generic
            ' error message instead.
            MsgBox("登録が完了しました", MsgBoxStyle.Information, Me.Text)

            ' Reloads everything from storage into a new NeoInfo, so the screen shows what was
            ' actually stored rather than what was typed.
            Call ShowDisplay()
        Catch ex As Exception
            MsgBox("想定外エラーが発生しました。(" & ex.Message & ")" & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    'キャンセルボタン押下処理
    Private Sub cancelButtonAction()
        Try
            ' Yes discards the edits by reloading the stored settings through ShowDisplay; No
            ' keeps the screen exactly as it is.
            If MsgBox("入力された値を反映せずに元の状態へ戻します。よろしいですか", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                Call ShowDisplay()
            End If
        Catch ex As Exception
            MsgBox("想定外エラーが発生しました。(" & ex.Message & ")" & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '入力必須、不正、漢字禁止チェック処理
    Private Function InputCheck() As Integer
        Try
            ' Checks run top to bottom and return 1 at the first failure, so each save attempt
            ' shows at most one message. Zero means every check passed.
            If txtURL.Text = String.Empty Then
                MsgBox(lblURL.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            ElseIf IO.File.Exists(IO.Path.Combine(IO.Path.Combine(IO.Path.Combine(LOG.getMyPath, "..\conf"), ChainCode), "commEditBan.xml")) AndAlso Not txtURL.Text.StartsWith(DefaultURL) Then
                MsgBox(lblURL.Text & "に指定されたＵＲＬへの変更はできません" & vbCrLf & _
                        "[" & DefaultURL & "]で始まる" & lblURL.Text & "のみ保存可能です" & vbCrLf & _
                        "※ＴＦ６Ｇ以外への接続には[接続ＶＡＮ指定なしパターンファイル]をご利用ください", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            End If
            ' The URI and specification fields for the user and for this side are always required,
            ' whatever the checkboxes say.
            If txtUserURI.Text = String.Empty Then
                MsgBox(lblUserURI.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            ElseIf txtUserSpec.Text = String.Empty Then
                MsgBox(lblUserSpec.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            ElseIf txtSelfURI.Text = String.Empty Then
                MsgBox(lblSelfURI.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            ElseIf txtSelfSpec.Text = String.Empty Then
                MsgBox(lblSelfSpec.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return 1
            End If

            '認証チェック
            If chkBasic.Checked Then
                ' Basic authentication needs both a user and a password, but only while chkBasic
                ' is checked.
                If txtBasicUser.Text = String.Empty Then
                    MsgBox(lblBasicUser.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                ElseIf txtBasicPass.Text = String.Empty Then
                    MsgBox(lblBasicPass.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If
            End If

            'クライアント認証チェック
            If chkClient.Checked Then
                If txtClientCertFile.Text = String.Empty Then
                    MsgBox(lblClientFilePath.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                ElseIf txtClientPass.Text = String.Empty Then
                    MsgBox(lblClientPass.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                Else
                    'クライアント証明書のテキストボックス編集の有無で処理を分離
                    Dim CertFolder As String
                    Dim fileName As String
                    ' The text box holds either a full path picked through the link or the bare
                    ' file name loaded from storage. File.Exists resolves a bare name against the
                    ' process's current directory, so a stored name normally fails the first test
                    ' and is then looked up in the Cert folder.
                    CertFolder = IO.Path.Combine(NeoInfo.InstallFolder, "Cert")
                    fileName = IO.Path.GetFileName(txtClientCertFile.Text)
                    If Not System.IO.File.Exists(txtClientCertFile.Text) Then
                        ' Neither the typed path nor a same-named file in the Cert folder exists,
                        ' so there is nothing to use or copy.
                        If Not System.IO.File.Exists(IO.Path.Combine(CertFolder, fileName)) Then
                            MsgBox(lblClientFilePath.Text & "に入力されたファイルが存在しません", MsgBoxStyle.Exclamation, Me.Text)
                            Return 1
                        End If
                        '編集されていない場合、テキストボックス編集フラグをオフ
                        CertFileFlag = False
                    Else
                        ' A new file whose name already exists in the Cert folder needs
                        ' confirmation. Answering No returns 1 without any further message, and
                        ' the save is abandoned.
                        If System.IO.File.Exists(IO.Path.Combine(CertFolder, fileName)) Then
                            If MsgBox("同名のクライアント証明書が既に登録されています。" & vbCrLf & "上書きしますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "クライアント証明書上書き確認") = MsgBoxResult.No Then
                                Return 1
                            End If
                        End If
                        '編集された場合、テキストボックス編集フラグをオン
                        CertFileFlag = True
                    End If
                End If
            End If

            'プロキシチェック
            If rdoUserProxy.Checked And chkUserProxy.Checked Then
                If txtProxyServer.Text = String.Empty Then
                    MsgBox(lblProxyServer.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If
            End If

            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'スペース始まり／終わり入力チェック処理
    Private Function SpaceCheck() As Boolean
        Try
            ' Mirrors InputCheck's conditions: always-required fields are checked every time, and
            ' optional groups are checked only when their checkbox or radio button is on.
            If Not CheckSpace(txtURL.Text, lblURL.Text) Then
                Return False
            End If
            If Not CheckSpace(txtUserURI.Text, lblUserURI.Text) Then
                Return False
            End If
            If Not CheckSpace(txtUserSpec.Text, lblUserSpec.Text) Then
                Return False
            End If
            If Not CheckSpace(txtSelfURI.Text, lblSelfURI.Text) Then
                Return False
            End If
            If Not CheckSpace(txtSelfSpec.Text, lblSelfSpec.Text) Then
                Return False
            End If
            If chkBasic.Checked Then
                If Not CheckSpace(txtBasicUser.Text, lblBasicUser.Text) Then
                    Return False
                End If
                If Not CheckSpace(txtBasicPass.Text, lblBasicPass.Text) Then
                    Return False
                End If
            End If
            If chkClient.Checked Then
                If Not CheckSpace(txtClientCertFile.Text, lblClientFilePath.Text) Then
                    Return False
                End If
                If Not CheckSpace(txtClientPass.Text, lblClientPass.Text) Then
                    Return False
                End If
            End If
            If rdoUserProxy.Checked And chkUserProxy.Checked Then
                If Not CheckSpace(txtProxyServer.Text, lblProxyServer.Text) Then
                    Return False
                End If
                ' CheckSpace must not get an empty string. With Length 0, the Mid call for the
                ' last character gets start 0 and raises an ArgumentException, so the optional
                ' proxy fields are checked only when filled.
                If txtProxyUser.Text <> String.Empty Then
                    If Not CheckSpace(txtProxyUser.Text, lblProxyUser.Text) Then
                        Return False
                    End If
                End If
                If txtProxyPass.Text <> String.Empty Then
                    If Not CheckSpace(txtProxyPass.Text, lblProxyPass.Text) Then
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks at the first and last character for a half-width space and for a full-width
    ''' ideographic space, and shows a message for the first hit. For example, "abc " gives Mid("abc
    ''' ", 4, 1) = " " and returns False. A single " " is caught by the first test.
    ''' </summary>
    Private Function CheckSpace(ByVal txtString As String, ByVal lblString As String) As Boolean
        Try
            '先頭半角スペースチェック
            If Mid(txtString, 1, 1) = " " Then
                MsgBox(lblString & "の先頭に半角スペースが設定されています", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If
            '終端半角スペースチェック
            If Mid(txtString, txtString.Length, 1) = " " Then
                MsgBox(lblString & "の末尾に半角スペースが設定されています", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If
            '先頭全角スペースチェック
            If Mid(txtString, 1, 1) = "　" Then
                MsgBox(lblString & "の先頭に全角スペースが設定されています", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If
            '終端全角スペースチェック
            If Mid(txtString, txtString.Length, 1) = "　" Then
                MsgBox(lblString & "の末尾に全角スペースが設定されています", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Passes the current NeoInfo instance to the data-setting dialog, and Using disposes
            ' the dialog once it closes. Save and Cancel both end in ShowDisplay, which replaces
            ' NeoInfo, so changes that dialog made to the old instance do not carry over to the
            ' new one.
            Using FrmV8NeoSetData As New FrmV7NeoDataSettingForITRN(NeoInfo)
                FrmV8NeoSetData.ShowDialog()
            End Using
        Catch ex As Exception
            MsgBox("想定外エラーが発生しました。(" & ex.Message & ")" & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    'フォームロード時初期表示処理
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            ' A load failure is reported, but the form still opens with whatever the controls
            ' held.
            Call ShowDisplay()
        Catch ex As Exception
            MsgBox("想定外エラーが発生しました。(" & ex.Message & ")" & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


    '各画面コントロールへの値セット処理
    Private Sub ShowDisplay()
        Try
            ' Every call starts from a new NeoInfo, so earlier unsaved edits and definitions are
            ' dropped before the stored settings are reloaded.
            NeoInfo = New clsNeoSetInfo
            ' The install folder is a sibling of the program folder. Uri.LocalPath collapses the
            ' ".." segment, so "C:\app\bin\..\X" becomes "C:\app\X".
            NeoInfo.InstallFolder = New Uri(System.IO.Path.Combine(LOG.getMyPath, "..\ACMSliteNeo")).LocalPath
            NeoInfo.SystemName = "ITRN"
            NeoInfo.NeoVersion = "1.0.0.0"
            'データ種ユーザキーの設定
            NeoInfo.User = UserKey
            NeoProc = New clsNeoSetInterface(NeoInfo)
            ' Must come before setDisplay, which reads the loaded values from NeoInfo.
            NeoProc.getNeoSettingInfo(UserKey)
            If XmlDs.Tables.Count <> 0 Then
                '初期値作成
                DefaultURL = XmlDs.Tables("CHAIN_INFO").Rows(0)("ENDPOINT_URL")
                DefaultUserURI = XmlDs.Tables("CHAIN_INFO").Rows(0)("USER_URI")
                DefaultUserSpec = XmlDs.Tables("CHAIN_INFO").Rows(0)("USER_Specification")
                'フロー定義のデータ種情報をより設定
                Dim versionList As New Hashtable
                ' The two listed chain codes take their definitions from CommProcInfo.xml in the
                ' conf folder for the chain code. All other codes use BMS_SCHEMA_INFO from XmlDs
                ' and also register flow definitions.
                Select Case ChainCode
                    Case "0000000000001", "0000000000002"
                        '国税データ標準
                        'CommApp設定情報取得
                        Dim SYSFilePath As String
                        SYSFilePath = New System.Uri(System.IO.Path.Combine(LOG.getMyPath, "..\conf\" + ChainCode)).LocalPath
                        Dim SysDs As New DataSet
                        SYSFilePath = IO.Path.Combine(SYSFilePath, "CommProcInfo.xml")
                        '取得したCommApp設定情報からレシーブ情報を作成
                        If System.IO.File.Exists(SYSFilePath) Then
                            SysDs.ReadXml(SYSFilePath)
                            ' Apostrophes in the user code are doubled for the DataTable filter
                            ' expression, so O'Neil becomes 'O''Neil'. Rows with mode '0' are
                            ' receive definitions, deleted rows are skipped, and the result is
                            ' sorted by DATA_ID.
                            For Each RecvRow As DataRow In SysDs.Tables("COMM_FILE_INFO").Select("USER_CODE = '" + Replace(UserCode, "'", "''") + "' AND SND_RCV_MODE = '0' AND DEL_FLAG = 0", "DATA_ID")
                                Dim DataDefine As CylaNor.clsNeoSetInfo.RECEIVE_DEFINE
                                DataDefine = NeoInfo.getReceiveDefine(RecvRow("DATA_ID"))
                                ' A definition that is missing or has an empty ID is created;
                                ' otherwise the stored one is updated in place, which keeps any
                                ' fields not set here.
                                If IsNothing(DataDefine) Or DataDefine.RecvDataID = String.Empty Then
                                    DataDefine = New CylaNor.clsNeoSetInfo.RECEIVE_DEFINE
                                    DataDefine.RecvDataID = RecvRow("DATA_ID")
                                    DataDefine.DocumentType = RecvRow("DocumentType")
                                    DataDefine.FormatType = RecvRow("DocumentFormat")
                                    'データファイルパスの設定
                                    DataDefine.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & RecvRow("DATA_ID"))).LocalPath
                                    NeoInfo.setReceiveDefine(DataDefine)
                                Else
                                    DataDefine.DocumentType = RecvRow("DocumentType")
                                    DataDefine.FormatType = RecvRow("DocumentFormat")
                                    'データファイルパスの設定
                                    DataDefine.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & RecvRow("DATA_ID"))).LocalPath
                                    NeoInfo.setReceiveDefine(DataDefine)
                                End If
                            Next
                            '取得したCommApp設定情報からセンド情報を作成
                            For Each SendRow As DataRow In SysDs.Tables("COMM_FILE_INFO").Select("USER_CODE = '" + Replace(UserCode, "'", "''") + "' AND SND_RCV_MODE = '1' AND DEL_FLAG = 0", "DATA_ID")
                                Dim DataDefine As CylaNor.clsNeoSetInfo.SEND_DEFINE
                                DataDefine = NeoInfo.getSendDefine(SendRow("DATA_ID"))
                                If IsNothing(DataDefine) Or DataDefine.SendDataID = String.Empty Then
                                    DataDefine = New CylaNor.clsNeoSetInfo.SEND_DEFINE
                                    DataDefine.SendDataID = SendRow("DATA_ID")
                                    DataDefine.DocumentType = SendRow("DocumentType")
                                    DataDefine.FormatType = SendRow("DocumentFormat")
                                    'データファイルパスの設定
                                    DataDefine.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & SendRow("DATA_ID"))).LocalPath
                                    NeoInfo.setSendDefine(DataDefine)
                                Else
                                    DataDefine.DocumentType = SendRow("DocumentType")
                                    DataDefine.FormatType = SendRow("DocumentFormat")
                                    'データファイルパスの設定
                                    DataDefine.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & SendRow("DATA_ID"))).LocalPath
                                    NeoInfo.setSendDefine(DataDefine)
                                End If
                            Next
                        End If
                        ' Calls setDisplay and leaves at once, so the shared setDisplay at the end
                        ' does not run a second time and no flow definitions are registered for
                        ' these chain codes.
                        Call setDisplay()
                        Exit Sub
                    Case Else
                        '国税データ標準以外
                        '取得したXMLDSから必要情報を抽出（レシーブ）
                        Dim RecvRows() As DataRow
                        ' Receive rows are not filtered by user or deletion flag here; every row
                        ' with mode '0' in the schema table is used.
                        RecvRows = XmlDs.Tables("BMS_SCHEMA_INFO").Select("SND_RCV_MODE='0'")
                        For Each OneRow As DataRow In RecvRows
                            Dim DataDefine As CylaNor.clsNeoSetInfo.RECEIVE_DEFINE
                            DataDefine = NeoInfo.getReceiveDefine(OneRow("DATA_ID"))
                            If IsNothing(DataDefine) Or DataDefine.RecvDataID = String.Empty Then
                                DataDefine = New CylaNor.clsNeoSetInfo.RECEIVE_DEFINE
                                DataDefine.RecvDataID = OneRow("DATA_ID")
                                DataDefine.DocumentType = OneRow("DocumentType")
                                DataDefine.FormatType = OneRow("DocumentFormat")
                                'データファイルパスの設定
                                DataDefine.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & OneRow("DATA_ID"))).LocalPath
                                ' Follows the BMS_SCHEMA_INFO_VERSION relation and uses only the
                                ' first child row for the version and map file.
                                Dim versionRows() As DataRow = OneRow.GetChildRows("BMS_SCHEMA_INFO_VERSION")
                                If versionRows.Length <> 0 Then
                                    DataDefine.BMSversion = versionRows(0)("VALUE")
                                    If Not versionRows(0)("VALUE") = String.Empty Then
                                        ' The key is DATA_ID and version joined by an underscore,
                                        ' mapped to the map file path resolved from the parent of
                                        ' the program folder. Hashtable.Add throws on a duplicate
                                        ' key, for example the same DATA_ID and version under both
                                        ' receive and send, and ShowDisplay rethrows it.
                                        versionList.Add(OneRow("DATA_ID") & "_" & versionRows(0)("VALUE"), New Uri(IO.Path.Combine(LOG.getMyPath, "..\" & versionRows(0)("MAP_FILE_PATH"))).LocalPath)
                                    End If
                                End If
                                NeoInfo.setReceiveDefine(DataDefine)
                            Else
                                DataDefine.DocumentType = OneRow("DocumentType")
                                DataDefine.FormatType = OneRow("DocumentFormat")
                                'データファイルパスの設定
                                DataDefine.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & OneRow("DATA_ID"))).LocalPath
                                Dim versionRows() As DataRow = OneRow.GetChildRows("BMS_SCHEMA_INFO_VERSION")
                                If versionRows.Length <> 0 Then
                                    DataDefine.BMSversion = versionRows(0)("VALUE")
                                    If Not versionRows(0)("VALUE") = String.Empty Then
                                        versionList.Add(OneRow("DATA_ID") & "_" & versionRows(0)("VALUE"), New Uri(IO.Path.Combine(LOG.getMyPath, "..\" & versionRows(0)("MAP_FILE_PATH"))).LocalPath)
                                    End If
                                End If
                                NeoInfo.setReceiveDefine(DataDefine)
                            End If
                        Next
                        '取得したXMLDSから必要情報を抽出（センド）
                        Dim SendRows() As DataRow
                        ' Send rows use mode '1' and are merged the same way, adding to the same
                        ' versionList.
                        SendRows = XmlDs.Tables("BMS_SCHEMA_INFO").Select("SND_RCV_MODE='1'")
                        For Each OneRow As DataRow In SendRows
                            Dim DataDefine As CylaNor.clsNeoSetInfo.SEND_DEFINE
                            DataDefine = NeoInfo.getSendDefine(OneRow("DATA_ID"))
                            If IsNothing(DataDefine) Or DataDefine.SendDataID = String.Empty Then
                                DataDefine = New CylaNor.clsNeoSetInfo.SEND_DEFINE
                                DataDefine.SendDataID = OneRow("DATA_ID")
                                DataDefine.DocumentType = OneRow("DocumentType")
                                DataDefine.FormatType = OneRow("DocumentFormat")
                                'データファイルパスの設定
                                DataDefine.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & OneRow("DATA_ID"))).LocalPath
                                Dim versionRows() As DataRow = OneRow.GetChildRows("BMS_SCHEMA_INFO_VERSION")
                                If versionRows.Length <> 0 Then
                                    DataDefine.BMSversion = versionRows(0)("VALUE")
                                    If Not versionRows(0)("VALUE") = String.Empty Then
                                        versionList.Add(OneRow("DATA_ID") & "_" & versionRows(0)("VALUE"), New Uri(IO.Path.Combine(LOG.getMyPath, "..\" & versionRows(0)("MAP_FILE_PATH"))).LocalPath)
                                    End If
                                End If
                                NeoInfo.setSendDefine(DataDefine)
                            Else
                                DataDefine.DocumentType = OneRow("DocumentType")
                                DataDefine.FormatType = OneRow("DocumentFormat")
                                'データファイルパスの設定
                                DataDefine.DataFileName = New Uri(IO.Path.Combine(LOG.getMyPath, "..\wk\data\NeoWork\" & OneRow("DATA_ID"))).LocalPath
                                Dim versionRows() As DataRow = OneRow.GetChildRows("BMS_SCHEMA_INFO_VERSION")
                                If versionRows.Length <> 0 Then
                                    DataDefine.BMSversion = versionRows(0)("VALUE")
                                    If Not versionRows(0)("VALUE") = String.Empty Then
                                        versionList.Add(OneRow("DATA_ID") & "_" & versionRows(0)("VALUE"), New Uri(IO.Path.Combine(LOG.getMyPath, "..\" & versionRows(0)("MAP_FILE_PATH"))).LocalPath)
                                    End If
                                End If
                                NeoInfo.setSendDefine(DataDefine)
                            End If
                        Next
                        'フロー定義(AutoParam.xml)に相当するデータの登録
                        Dim flowDefine As CylaNor.clsNeoSetInfo.FLOW_DEFINE
                        ' Each version key becomes a flow named with an ITRN_ prefix, so DATA_ID
                        ' "D01" with version "V2" gives "ITRN_D01_V2". Existing flows with a file
                        ' path are left untouched.
                        For Each OneVersion As Object In versionList.Keys
                            flowDefine = NeoInfo.getFlowDefine("ITRN_" & OneVersion)
                            If IsNothing(flowDefine) Or flowDefine.AnyFilePath = String.Empty Then
                                flowDefine = New CylaNor.clsNeoSetInfo.FLOW_DEFINE
                                flowDefine.AnyName = "ITRN_" & OneVersion
                                flowDefine.FlowName = "ITRN_" & OneVersion
                                flowDefine.AnyFilePath = versionList.Item(OneVersion)
                                NeoInfo.setFlowDefine(flowDefine)
                            End If
                        Next
                End Select
            End If
            ' Shared last step for chains taken from BMS_SCHEMA_INFO and for an empty dataset.
            Call setDisplay()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Fills every control from NeoInfo. Setting the Checked properties raises the CheckedChanged
    ''' handlers when a value changes, which enables or disables the dependent boxes.
    ''' </summary>
    Private Sub setDisplay()
        Try
            ' An empty stored URL, user URI or user specification shows the XML default instead,
            ' so first-time setup starts from those defaults.
            If Me.NeoInfo.HostURL = String.Empty Then
                txtURL.Text = DefaultURL
            Else
                txtURL.Text = Me.NeoInfo.HostURL
            End If
            If Me.NeoInfo.UserURI = String.Empty Then
                txtUserURI.Text = DefaultUserURI
            Else
                txtUserURI.Text = Me.NeoInfo.UserURI
            End If
            If Me.NeoInfo.UserSpecification = String.Empty Then
                txtUserSpec.Text = DefaultUserSpec
            Else
                txtUserSpec.Text = Me.NeoInfo.UserSpecification
            End If

            ' The two fields for this side have no defaults and show exactly what was stored.
            txtSelfURI.Text = Me.NeoInfo.SelfURI
            txtSelfSpec.Text = Me.NeoInfo.SelfSpecification

            '認証設定
            If NeoInfo.HttpBasicUsed Then
                chkBasic.Checked = True
            Else
                chkBasic.Checked = False
            End If
            txtBasicUser.Text = NeoInfo.httpBasicUser
            txtBasicPass.Text = NeoInfo.httpBasicPass

            'クライアント認証設定
            If NeoInfo.SSLCertUsed Then
                chkClient.Checked = True
            Else
                chkClient.Checked = False
            End If
            txtClientCertFile.Text = NeoInfo.SSLCertFilePath
            txtClientPass.Text = NeoInfo.SSLCertPass

            'プロキシ設定 NeoSddにて使用するプロキシ選択モード(0:IEのプロキシを使用,1:個別設定を使用,9:使用しない)
            Select Case NeoInfo.ProxyMode
                Case 1
                    rdoUserProxy.Checked = True
                    chkUserProxy.Checked = True
                Case 9
                    rdoUserProxy.Checked = True
                    chkUserProxy.Checked = False
                Case Else
                    rdoIEproxy.Checked = True
            End Select
            ' Proxy text is filled even for mode 0, but save clears it again unless individual
            ' settings are chosen.
            txtProxyServer.Text = NeoInfo.ProxyServer
            txtProxyUser.Text = NeoInfo.ProxyUser
            txtProxyPass.Text = NeoInfo.ProxyPass

            '個別にＵＲＬエリアの保護設定を行った場合、URLテキストエリアの使用不可設定
            setURLControl()

            ' The Visible property is only ever set to False here; because ChainCode is fixed for
            ' the form's lifetime, the button stays hidden for those two chain codes.
            Select Case ChainCode
                Case "0000000000001", "0000000000002"
                    'ACMSliteNeo標準データの場合、データ種設定ボタンの表示は不可
                    Button1.Visible = False
            End Select


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Function keys act like the toolbar: F4 saves, F9 cancels and F12 closes. F10 is swallowed
    ''' with no action. Returning True marks the key as handled so focused controls do not receive
    ''' it, and other keys go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim retValue As Boolean

        Try
            Me.KeyPreview = False
            Select Case keyData

                Case Keys.F4
                    '保存
                    Call saveButtonAction()
                    retValue = True

                Case Keys.F9
                    'キャンセル
                    Call cancelButtonAction()
                    retValue = True

                Case Keys.F10
                    '取得
                    retValue = True

                Case Keys.F12
                    'ウィンドウを閉じる
                    Me.Close()
                    retValue = True

                Case Else
                    retValue = MyBase.ProcessCmdKey(msg, keyData)
            End Select

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            ' Runs whether or not a handler threw, so KeyPreview is always True after any key
            ' passes through here.
            Me.KeyPreview = True
        End Try
        Return retValue

    End Function

    '個別にＵＲＬエリアの保護設定を行った場合、URLテキストエリアの使用不可設定
    Private Sub setURLControl()
        ' Only the presence of URLControl.xml in the conf folder for the chain code matters; its
        ' contents are not read. Nothing re-enables txtURL afterwards, so it stays locked for the
        ' rest of the form's life.
        Try
            Dim xmlFileName As String = "URLControl.xml"
            Dim xmlFilePath As String = IO.Path.Combine(IO.Path.Combine(LOG.getMyPath, "..\conf\" & ChainCode), xmlFileName)
            If IO.File.Exists(xmlFilePath) Then
                txtURL.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
