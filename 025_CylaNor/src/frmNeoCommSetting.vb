''' <summary>
''' Edits connection settings (host URL, user and self URIs and specifications, optional HTTP basic
''' credentials, an optional client certificate, a proxy mode and an application folder) held in a
''' clsNeoSetInfo. loadproc creates NeoInfo, has a clsNeoSetInterface fill it through
''' getNeoSettingInfo, and then setDisplay copies its values into the controls. The checkbox and
''' radio handlers enable or disable the dependent inputs. saveButtonAction runs InputCheck, and
''' only when it returns 0 does it wrap NeoInfo in a new clsNeoSetInterface and call
''' setNeoAllSettingInfo.
''' </summary>
Public Class frmNeoCommSetting
    Inherits System.Windows.Forms.Form

    ''****************************************
    ''共有属性定義
    ''****************************************
    'データの扱い
    Public NeoInfo As clsNeoSetInfo
    ''' <summary>
    ''' NeoInfo is shared by loading, display and saving; NeoProc is rebuilt around the current
    ''' NeoInfo on each load and each save.
    ''' </summary>
    Public NeoProc As clsNeoSetInterface


    ''' <summary>
    ''' InputCheck requires the basic user and password only while this box is checked, so the boxes
    ''' are disabled whenever their contents would be ignored.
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
    ''' Enables the certificate path box, its browse link and the certificate password together,
    ''' matching the fields InputCheck demands when the box is checked.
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
    ''' A radio pair raises CheckedChanged on both buttons, so each handler acts only on its checked
    ''' side; rdoUserProxy_CheckedChanged turns the group back on.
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
    ''' The server, user and password boxes follow this box; InputCheck requires only the server,
    ''' and only when rdoUserProxy is also selected.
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
    ''' The path box and its browse link are editable only while this box is checked; setDisplay
    ''' leaves it unchecked after every load.
    ''' </summary>
    Private Sub chkNeoApl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNeoApl.CheckedChanged
        Try
            If chkNeoApl.Checked Then
                txtAppPath.Enabled = True
                lnkAppPath.Enabled = True
            Else
                txtAppPath.Enabled = False
                lnkAppPath.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is preset to the current path only when that file exists, otherwise it is
    ''' cleared. The ShowDialog result is not inspected: after a cancel, FileName keeps the preset
    ''' value, so the text box is either left alone or rewritten with the same path.
    ''' </summary>
    Private Sub lnkClientPath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkClientPath.LinkClicked
        Try
            Me.OpenFileDialog1.FileName = ""
            If txtClientCertFile.Text <> String.Empty Then
                If IO.File.Exists(txtClientCertFile.Text) Then
                    Me.OpenFileDialog1.FileName = txtClientCertFile.Text
                End If
            End If
            Me.OpenFileDialog1.ShowDialog()
            If Me.OpenFileDialog1.FileName <> String.Empty Then
                txtClientCertFile.Text = Me.OpenFileDialog1.FileName
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the certificate picker but for a folder: an existing folder in txtAppPath becomes
    ''' the starting selection, and a cancel leaves SelectedPath at that preset or empty.
    ''' </summary>
    Private Sub lnkAppPath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAppPath.LinkClicked
        Try
            Me.FolderBrowserDialog1.SelectedPath = ""
            If txtAppPath.Text <> String.Empty Then
                If IO.Directory.Exists(txtAppPath.Text) Then
                    Me.FolderBrowserDialog1.SelectedPath = txtAppPath.Text
                End If
            End If
            Me.FolderBrowserDialog1.ShowDialog()
            If Me.FolderBrowserDialog1.SelectedPath <> String.Empty Then
                txtAppPath.Text = Me.FolderBrowserDialog1.SelectedPath
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '*****************************************************************
    'Name:       saveButtonAction
    'Overview:   「保存」ボタンクリック動作
    '
    'Inputs:     None
    'Outputs:    None
    'Returns:    None
    '*****************************************************************
    Public Overridable Sub saveButtonAction()
        Try
            ' InputCheck has already shown the message for the first failing field, so a non-zero
            ' result ends the save silently.
            If InputCheck() <> 0 Then
                Exit Sub
            End If
            NeoProc = New clsNeoSetInterface(NeoInfo)
            NeoProc.setNeoAllSettingInfo()

        Catch ex As Exception
            ' Exceptions are passed to the caller instead of being shown here, unlike the control
            ' event handlers.
            Throw ex
        End Try
    End Sub

    '*****************************************************************
    'Name:       InputCheck
    'Overview:   必須入力がないか等をチェックモジュール
    'Inputs:     None
    'Outputs:    None
    'Returns:    0:正常 1:入力エラー
    '*****************************************************************
    Public Overridable Function InputCheck() As Integer
        ' Checks run in a fixed order and stop at the first failure, building the message from the
        ' matching label text. For example, with both txtURL and txtUserURI empty, only the URL
        ' message appears and 1 is returned. Only String.Empty counts as missing, so a value of
        ' spaces passes.
        Try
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

            ' Credentials are checked only when basic authentication is on; leftover values in the
            ' disabled boxes are never validated.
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

            ' The certificate path must be non-empty and must name an existing file, and both are
            ' tested before the password. An empty path reports "not entered", while a missing
            ' file reports "file does not exist".
            If chkClient.Checked Then
                If txtClientCertFile.Text = String.Empty Then
                    MsgBox(lblClientFilePath.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                Else
                    If Not IO.File.Exists(txtClientCertFile.Text) Then
                        MsgBox(lblClientFilePath.Text & "に入力されたファイルが存在しません", MsgBoxStyle.Exclamation, Me.Text)
                        Return 1
                    End If
                End If
                If txtClientPass.Text = String.Empty Then
                    MsgBox(lblClientPass.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If
            End If


            ' Both conditions must hold: with rdoIEproxy selected, or with the checkbox off, an
            ' empty proxy server is accepted. Proxy user and password are never required.
            If rdoUserProxy.Checked And chkUserProxy.Checked Then
                If txtProxyServer.Text = String.Empty Then
                    MsgBox(lblProxyServer.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If
            End If
            ' Only emptiness is checked here; unlike the certificate file, the folder's existence
            ' is not tested.
            If chkNeoApl.Checked Then
                If txtAppPath.Text = String.Empty Then
                    MsgBox(lblAppPath.Text & "が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                    Return 1
                End If
            End If

            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    '*****************************************************************
    'Name:       cancelButtonAction
    'Overview:   「キャンセル」ボタンクリック動作
    '
    'Inputs:     None
    'Outputs:    None
    'Returns:    None
    '*****************************************************************
    Public Overridable Sub cancelButtonAction()
        MsgBox("キャンセルボタンクリックされました。" & vbCrLf & "拡張してくれればＯＫです。")
    End Sub


    ''' <summary>
    ''' InstallFolder is set before the interface is built, and setDisplay later shows InstallFolder
    ''' in txtAppPath, so the fixed folder appears unless getNeoSettingInfo replaces it. The
    ''' argument to getNeoSettingInfo is passed as written.
    ''' </summary>
    Public Overridable Sub loadproc()
        Try
            NeoInfo = New clsNeoSetInfo
            NeoInfo.InstallFolder = "C:\ACMSliteNeo"
            NeoProc = New clsNeoSetInterface(NeoInfo)
            NeoProc.getNeoSettingInfo("ECSY106")
            setDisplay()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Setting Checked raises the handlers above only when the value actually changes, and the
    ''' enabled states of the dependent boxes follow from that. Text values are filled even for
    ''' features that are off, so they reappear when the user turns the feature back on.
    ''' </summary>
    Public Overridable Sub setDisplay()
        Try
            txtURL.Text = NeoInfo.HostURL
            txtUserURI.Text = NeoInfo.UserURI
            txtUserSpec.Text = NeoInfo.UserSpecification
            txtSelfURI.Text = NeoInfo.SelfURI
            txtSelfSpec.Text = NeoInfo.SelfSpecification
            If NeoInfo.HttpBasicUsed Then
                chkBasic.Checked = True
            Else
                chkBasic.Checked = False
            End If
            txtBasicUser.Text = NeoInfo.httpBasicUser
            txtBasicPass.Text = NeoInfo.httpBasicPass
            If NeoInfo.SSLCertUsed Then
                chkClient.Checked = True
            Else
                chkClient.Checked = False
            End If
            txtClientCertFile.Text = NeoInfo.SSLCertFilePath
            txtClientPass.Text = NeoInfo.SSLCertPass
            ' "1" selects a user proxy with the server fields enabled. "9" selects the user proxy
            ' radio with the checkbox off, so grpUserProxy is enabled but its server, user and
            ' password boxes are disabled. Any other value, including empty, selects rdoIEproxy,
            ' which disables the whole group.
            Select Case NeoInfo.ProxyMode
                Case "1"
                    rdoUserProxy.Checked = True
                    chkUserProxy.Checked = True
                Case "9"
                    rdoUserProxy.Checked = True
                    chkUserProxy.Checked = False
                Case Else
                    rdoIEproxy.Checked = True
            End Select
            txtProxyServer.Text = NeoInfo.ProxyServer
            txtProxyUser.Text = NeoInfo.ProxyUser
            txtProxyPass.Text = NeoInfo.ProxyPass
            ' The application folder option always starts unchecked, regardless of the loaded
            ' data, even though the folder value itself is shown.
            chkNeoApl.Checked = False
            txtAppPath.Text = NeoInfo.InstallFolder
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
