' Lets the user register a user's communication settings for an installed JXClient, loading
' current values into the form and writing them back on save. OnLoad runs MyDispLoad, which may
' apply OEM branding from a system XML, creates the settings XML helper for the user code and
' fills the fields, including proxy values from the install's conf\Environment.xml. Button1 runs
' setSave, which validates, asks for confirmation, and then writes settings through SetXml. It
' then passes the generated work files to a clsJXClientCtl, writes the proxy settings and copies
' the trust store. SetXml is only created during load, so saving relies on the form having loaded
' successfully.
Imports System.IO
Imports WeldeVio.Messaging
Imports WeldeVio.clsCMIniCtl
Public Class frmArgJXClientSetting

    '**********************************************************************
    '   変数定義
    '   変数名()   :(名前)
    '**********************************************************************
    Private strUserCode As String  'ユーザコード
    ''' <summary>
    ''' Base directory for relative lookups: the system XML is one level above it, the OEM work
    ''' folder two levels above, and the trust store source under ..\JXClient\TrustStore.
    ''' </summary>
    Private strXmlDir As String    'XMLのディレクトリ
    Private strBinDir As String    'BINファイルのディレクトリ
    Private strWkDir As String     'WORKディレクトリ
    ''' <summary>
    ''' True when SetXml.initXml succeeded at load, meaning settings already exist for this user;
    ''' when False, save also calls setUpdateRegistSetNo.
    ''' </summary>
    Private UserSetFlg As Boolean = False    '複数設定フラグ
    ''' <summary>
    ''' Created in MyDispLoad and shared by the load, save and proxy steps; it is Nothing until the
    ''' form has loaded.
    ''' </summary>
    Private SetXml As clsJXClientSettingXml  'XMLコントロールクラス
    ''' <summary>
    ''' Assigned both in checkInput and again in setSave, each time for the current install path.
    ''' </summary>
    Private JXCctl As clsJXClientCtl
    Private EditFlg As Boolean = False
    ''' <summary>
    ''' Holds the proxy-used state read at load; chkProxy_CheckedChanged compares against it to
    ''' decide whether to warn.
    ''' </summary>
    Private ProxyChangeFlg As Boolean = False
    '''OEM起動時使用定数
    Const SystemXml As String = "IT2System.xml"
    ''' <summary>
    ''' Table and column names read from the system XML to get the OEM type.
    ''' </summary>
    Private c_OEM_SYSTEM As String = "OEM_SYSTEM"
    Private c_TYPE As String = "TYPE"

#Region "初期処理"


    ''' <summary>
    ''' Only stores the paths; no file is read until OnLoad.
    ''' </summary>
    Public Sub New(ByVal paraUserCode As String, ByVal paraXmlDir As String, ByVal paraBinDir As String, ByVal paraWkDir As String)
        MyBase.New()

        'この呼び出しは，Windows フォーム デザイナで必要です。
        InitializeComponent()

        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        strBinDir = paraBinDir
        strWkDir = paraWkDir
    End Sub

#End Region

#Region "イベント処理"

    ''' <summary>
    ''' setSave shows its own message and rethrows, so a failure during saving produces this second
    ''' message box as well.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try

            setSave()

        Catch ex As Exception
            MsgBox("登録処理にて予期せぬエラーが発生しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)

        End Try
    End Sub

    Private Sub setSave()
        Try
            ' Disabled before validation so the Finally block re-enables the form on every exit
            ' path, including invalid input and a No answer.
            Me.Enabled = False

            Dim settingPath As String

            If checkInput() = False Then
                Exit Sub
            End If

            If MsgBox("JXClientの登録を行いますが、よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Text) = MsgBoxResult.No Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False

            ' With the proxy off, a blank port is replaced by "0" so setProxy never receives an
            ' empty port.
            If chkProxy.Checked = False Then
                If txtProxyPort.Text.Trim = String.Empty Then
                    txtProxyPort.Text = "0"
                End If
            End If


            ' Basic auth is inferred only from the user name; checkInput has already required the
            ' password to be filled whenever the user is.
            Dim proxyAuth As Boolean = False

            If txtHttpUser.Text = String.Empty Then
                proxyAuth = False
            Else
                proxyAuth = True
            End If

            ''クライアント通信設定情報ファイル作成
            SetXml.setInfo(txtInstallPath.Text, txtEndPoint.Text, txtUserURI.Text, txtUserSpec.Text, _
            txtSelfURI.Text, txtSelfSpec.Text, proxyAuth, txtHttpUser.Text, txtHttpPass.Text, False, 0)
            ' Saves what setInfo just stored; makeJXclientInfo then builds the server and party
            ' files whose work paths are read on the next call.
            SetXml.settingSave()

            ''サーバ等設定ファイル作成
            SetXml.makeJXclientInfo()

            ' JXClientのセットアップ
            JXCctl = New clsJXClientCtl(txtInstallPath.Text)
            ' Must follow makeJXclientInfo, since these properties point at the files it produced.
            JXCctl.setSettingFile(SetXml.JXC_SERVER_INFO_FILE_WORK_PATH, SetXml.JXC_SERVER_OPERATION_INFO_FILE_WORK_PATH,
                                  SetXml.JXC_PARTY_INFO_FILE_WORK_PATH, SetXml.JXC_PARTY_OPERATION_INFO_FILE_WORK_PATH)

            Dim bProxyAuth As Boolean = False
            Dim strProxyUserid, strProxyPasswd As String

            ' Proxy auth depends only on the proxy user field; a password typed without a user is
            ' dropped and sent as "".
            If txtProxyUser.Text = String.Empty Then
                strProxyUserid = ""
                strProxyPasswd = ""
                bProxyAuth = False
            Else
                strProxyUserid = txtProxyUser.Text
                strProxyPasswd = txtProxyPass.Text
                bProxyAuth = True
            End If

            ' The same Environment.xml path that MyDispLoad reads the proxy settings from.
            settingPath = Path.Combine(txtInstallPath.Text, "conf\Environment.xml")

            SetXml.setProxy(settingPath, chkProxy.Checked, txtProxyInfo.Text, txtProxyPort.Text, bProxyAuth, strProxyUserid, strProxyPasswd)
            setTrustFile(txtInstallPath.Text)

            ' Only for a user that had no settings at load.
            If UserSetFlg = False Then
                SetXml.setUpdateRegistSetNo()
            End If

            MsgBox("登録が完了しました", MsgBoxStyle.Information, Text)
            Exit Sub

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            ' Rethrown so Button1_Click reports it too; Finally still restores the form and
            ' cursor.
            Throw ex
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, showing a message built from the matching
    ''' label's text; the install path must exist and pass checkInstallDir before any field is
    ''' checked.
    ''' </summary>
    Private Function checkInput() As Boolean
        Try
            If txtInstallPath.Text.Trim = String.Empty Then
                MsgBox(lblInstall.Text & "を入力してください", MsgBoxStyle.Exclamation, Text)
                Return False
            End If

            If System.IO.Directory.Exists(txtInstallPath.Text) = False Then
                MsgBox(lblInstall.Text & "に指定されたパスは存在しません", MsgBoxStyle.Exclamation, Text)
                Return False
            End If

            JXCctl = New clsJXClientCtl(txtInstallPath.Text)
            If JXCctl.checkInstallDir(txtInstallPath.Text) = False Then
                MsgBox(lblInstall.Text & "に指定されたパスにJXClientがインストールされていません", MsgBoxStyle.Exclamation, Text)
                Return False
            End If

            If txtEndPoint.Text.Trim = String.Empty Then
                MsgBox(lblURL.Text & "を入力してください", MsgBoxStyle.Exclamation, Text)
                Return False
            End If
            If txtUserURI.Text.Trim = String.Empty Then
                MsgBox(lblserverURI.Text & "を入力してください", MsgBoxStyle.Exclamation, Text)
                Return False
            End If
            If txtUserSpec.Text.Trim = String.Empty Then
                MsgBox(lblserverSpec.Text & "を入力してください", MsgBoxStyle.Exclamation, Text)
                Return False
            End If
            If txtSelfURI.Text.Trim = String.Empty Then
                MsgBox(lblMyURI.Text & "を入力してください", MsgBoxStyle.Exclamation, Text)
                Return False
            End If
            If txtSelfSpec.Text.Trim = String.Empty Then
                MsgBox(lblMySpec.Text & "を入力してください", MsgBoxStyle.Exclamation, Text)
                Return False
            End If
            ' HTTP user and password must both be filled or both empty, e.g. user "a" with an
            ' empty password asks for the password, and the reverse asks for the user.
            If txtHttpUser.Text = String.Empty Then
                If txtHttpPass.Text <> String.Empty Then
                    MsgBox(lblHttpUser.Text & "を入力してください", MsgBoxStyle.Exclamation, Text)
                    Return False
                End If
            Else
                If txtHttpPass.Text = String.Empty Then
                    MsgBox(lblHttpPass.Text & "を入力してください", MsgBoxStyle.Exclamation, Text)
                    Return False
                End If
            End If
            ' Proxy server and port are required only when the proxy box is checked.
            If chkProxy.Checked = True Then
                If txtProxyInfo.Text.Trim = String.Empty Then
                    MsgBox(lblProxy.Text & "を入力してください", MsgBoxStyle.Exclamation, Text)
                    Return False
                End If
                If txtProxyPort.Text.Trim = String.Empty Then
                    MsgBox(lblProxy.Text & "のポート番号を入力してください", MsgBoxStyle.Exclamation, Text)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try


    End Function

#End Region

#Region "その他処理"
    ''' <summary>
    ''' Any load failure is shown and the form is closed rather than left half-filled.
    ''' </summary>
    Protected Overloads Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            MyDispLoad()
        Catch ex As Exception
            MsgBox("画面の作成にて予期せぬエラーが発生しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the form in a fixed order: optional OEM branding, settings helper creation, settings
    ''' fields, then proxy fields from the install directory.
    ''' </summary>
    Private Sub MyDispLoad()
        Try
            'システムXMLの読込
            Dim ds As New DataSet
            Dim strMode As String = 0
            Dim oemScreen As New GarleDex.clsScreenCtl
            ' Errors here are swallowed, so a missing or malformed system XML only skips branding
            ' and loading continues.
            Try
                'システムXMLの読込
                Dim intOemFlg As String
                ds.ReadXml(Path.Combine(strXmlDir, "..\" & SystemXml))
                ' Reads TYPE from the first row of the OEM_SYSTEM table; the string is compared
                ' with 1 below through VB's implicit conversion.
                intOemFlg = ds.Tables(c_OEM_SYSTEM).Rows(0).Item(c_TYPE)
                Dim strOemTempImgDir As String = Path.Combine(strXmlDir, "..\..\wk\")
                'OEM初期処理
                oemScreen.initOEM(strOemTempImgDir)

                'OEM種別が1の場合処理を行う
                If intOemFlg = 1 Then
                    ' Branding and the replacement toolbar image list are applied only when the
                    ' OEM type is 1.
                    oemScreen.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                    'ツールバーのアイコン差替
                    Me.ToolBar1.ImageList = Me.oemImageList
                    Me.ToolBarButton1.ImageIndex = 0
                End If
            Catch ex As Exception
            End Try

            '==================================
            ' 通信設定情報XML管理クラスの生成
            '==================================
            SetXml = New clsJXClientSettingXml(strXmlDir, strUserCode, strWkDir)

            '===============================
            ' 通信設定情報xmlファイルの読込
            '===============================
            If SetXml.initXml = True Then
                ' initXml returning True means saved settings were found for this user code.
                UserSetFlg = True
            Else
                UserSetFlg = False
                ' No saved settings, so the helper is prepared for a new user instead.
                SetXml.setNewUser()
            End If

            '======================================
            ' クライアント通信設定情報画面の初期化
            '======================================
            txtInstallPath.Text = SetXml.getJXClinetInstallPath
            txtEndPoint.Text = SetXml.getEndPointUrl()
            txtUserURI.Text = SetXml.getServerURI()
            txtUserSpec.Text = SetXml.getServerSpec()
            txtSelfURI.Text = SetXml.getMyURI()
            txtSelfSpec.Text = SetXml.getMySpec()
            ' The basic auth fields are filled only when the saved settings mark basic auth as
            ' used; otherwise they stay empty.
            If SetXml.getBasicUsed() = True Then
                txtHttpUser.Text = SetXml.getBasicUser()
                txtHttpPass.Text = SetXml.getBasicPass()
            End If

            ''登録番号の登録
            txtUserNo.Text = SetXml.USER_MANAGE_NO


            ' Proxy values can only be read from an existing install path; with none,
            ' ProxyChangeFlg stays False, so checking the box later shows the shared-proxy
            ' warning.
            If txtInstallPath.Text <> String.Empty Then
                Dim settingPath As String = Path.Combine(txtInstallPath.Text, "conf\Environment.xml")
                ProxyChangeFlg = SetXml.getProxyUsed(settingPath)
                ' Setting Checked raises CheckedChanged, but ProxyChangeFlg was set to the same
                ' value just before, so no warning appears during load.
                chkProxy.Checked = SetXml.getProxyUsed(settingPath)
                txtProxyInfo.Text = SetXml.getProxySrever(settingPath)
                txtProxyPort.Text = SetXml.getProxyPort(settingPath)  'プロキシポート
                txtProxyUser.Text = SetXml.getProxyUser(settingPath)
                txtProxyPass.Text = SetXml.getProxyPass(settingPath)
            Else
                ProxyChangeFlg = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox("想定外のエラーが発生しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Text)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Starts the browser at the current path only if that directory exists.
            If txtInstallPath.Text <> String.Empty Then
                If Directory.Exists(txtInstallPath.Text) Then
                    FolderBrowserDialog1.SelectedPath = txtInstallPath.Text
                End If
            End If
            FolderBrowserDialog1.ShowDialog()

            ' An empty selection, such as a cancel with nothing preselected, leaves the text box
            ' unchanged.
            If FolderBrowserDialog1.SelectedPath <> String.Empty Then
                txtInstallPath.Text = FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました。" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Text)
        End Try
    End Sub

    Private Sub chkProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProxy.CheckedChanged
        Try
            ' Warns whenever the box differs from the state loaded at startup, since proxy
            ' settings apply to all registrations.
            If ProxyChangeFlg <> chkProxy.Checked Then
                MsgBox("プロキシの設定はすべての登録で共通となります。ご注意ください。", MsgBoxStyle.Information, Text)
            End If
            If chkProxy.Checked = True Then
                grpProxy.Enabled = True
            Else
                grpProxy.Enabled = False
            End If
        Catch ex As Exception
            MsgBox("想定外のエラーが発生しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Text)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the base trust store into the install's conf\cert folder, overwriting any existing
    ''' file. The copy is skipped only when a file already exists there with the same length, e.g.
    ''' both 2048 bytes, even if the contents differ.
    ''' </summary>
    Public Sub setTrustFile(ByVal strInstallDir As String)
        Try
            Dim baseFile As String = Path.Combine(strXmlDir, "..\JXClient\TrustStore\TrustStore")
            Dim settingFile As String = Path.Combine(strInstallDir, "conf\cert\TrustStore")


            ' Length is read only after the target is confirmed to exist; a missing base file
            ' throws and is rethrown to setSave.
            Dim InFo As New System.IO.FileInfo(baseFile)
            Dim outFo As New System.IO.FileInfo(settingFile)

            If System.IO.File.Exists(settingFile) = True Then
                If InFo.Length = outFo.Length Then
                    Exit Sub
                Else
                    System.IO.File.Copy(baseFile, settingFile, True)
                End If
            Else
                System.IO.File.Copy(baseFile, settingFile, True)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
End Class
