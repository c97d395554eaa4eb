''' <summary>
''' Lets the user pick which communication protocol to use, save that choice and open the chosen
''' protocol's detailed settings dialog. OnLoad applies optional OEM branding from the system XML,
''' builds the clsCommXml object, and fills the combo box in ProtocolKey order with display names
''' from ProtocolNameHash. It then filters protocols by JXClientApp, removing each one from the
''' combo and from ProtocolKey at the same index. Button1 and the ToolBar2 save button both turn the
''' combo's SelectedIndex back into a key through ProtocolKey, so they rely on that alignment and on
''' CommXml having been created in OnLoad. EditChangeFlg decides whether cancel and close first ask
''' before discarding edits.
''' </summary>
Public Class frmCommunicationBasicSet
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Base directory for every other path: the system XML one level up, wk and bin2 two levels up,
    ''' and CommunicationNeo.Xml inside it.
    ''' </summary>
    Private XmlPath As String
    Private KeyCode As String
    Private ChainCode As String
    Private EditChangeFlg As Boolean
    Private CommXml As clsCommXml
    Private commInfo As clsCommunicationInfo
    ''' <summary>
    ''' Stays 0 with the three-argument constructor; in OnLoad only the value 1 selects the
    ''' JX_ARGO-only list.
    ''' </summary>
    Private JXClientApp As Integer = 0
    Private Const SystemXml As String = "IT2System.xml"

    ''' <summary>
    ''' Table and column read from the system XML in OnLoad to decide whether OEM branding is
    ''' applied.
    ''' </summary>
    Private c_OEM_SYSTEM As String = "OEM_SYSTEM"
    Private c_TYPE As String = "TYPE"

    Public Sub New(ByVal paraXmlPath As String, ByVal paraChainCode As String, ByVal paraKeyCode As String)
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        XmlPath = paraXmlPath
        KeyCode = paraKeyCode
        ChainCode = paraChainCode
    End Sub


    ''' <summary>
    ''' Same as the other constructor, but also takes the client app value that decides which
    ''' protocols OnLoad offers.
    ''' </summary>
    Public Sub New(ByVal paraXmlPath As String, ByVal paraChainCode As String, ByVal paraKeyCode As String, ByVal paraJXClientApp As Integer)
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        XmlPath = paraXmlPath
        KeyCode = paraKeyCode
        ChainCode = paraChainCode
        JXClientApp = paraJXClientApp
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles Button1.Click
        '機能：詳細設定ボタンが押された時の処理
        '引数：なし
        '戻値：なし

        Try
            ' Both checks are needed: the text can be blank, or typed text can match no item and
            ' leave SelectedIndex at -1, which would make ProtocolKey.Item throw.
            If Me.cboProtcol.Text = "" Then
                MsgBox("使用するプロトコルを選択してください", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            If Me.cboProtcol.SelectedIndex < 0 Then
                MsgBox("使用するプロトコルを選択してください", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' The combo index maps to a key only because OnLoad adds and removes combo items and
            ' keys at the same positions.
            Select Case CommXml.ProtocolKey.Item(Me.cboProtcol.SelectedIndex)
                Case "JX_PRIVANO"
                    ' GetFullPath collapses the "..", so an XmlPath of C:\app\data\xml gives
                    ' C:\app\wk here and C:\app\bin2 on the next line.
                    Dim WorkDirectory As String = IO.Path.GetFullPath(System.IO.Path.Combine(XmlPath, "..\..\wk"))
                    Dim BinDirectory As String = System.IO.Path.GetFullPath(IO.Path.Combine(XmlPath, "..\..\bin2"))
                    Dim PrivanoCtrl As New TorlaVel.clsPrivanoControl(BinDirectory, XmlPath, WorkDirectory, False)
                    ' If PRIVANO info cannot be read, the settings dialog is skipped and the screen
                    ' stays open.
                    If Not PrivanoCtrl.getPRIVANOInfo Then
                        MsgBox("ACMSliteがインストールされていません。" + vbCrLf + "ACMSliteインストール後、再度設定を行ってください", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Select
                    End If
                    Dim objfrmPrivanoSetting As TorlaVel.frmPrivanoSetting
                    objfrmPrivanoSetting = New TorlaVel.frmPrivanoSetting(KeyCode, XmlPath, BinDirectory, WorkDirectory, False)
                    objfrmPrivanoSetting.ShowDialog()
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' disposed here once the dialog returns.
                    objfrmPrivanoSetting.Dispose()
                Case "JX_ARGO"
                    Dim WorkDirectory As String = IO.Path.GetFullPath(System.IO.Path.Combine(XmlPath, "..\..\wk"))
                    Dim BinDirectory As String = System.IO.Path.GetFullPath(IO.Path.Combine(XmlPath, "..\..\bin2"))
                    Dim objfrmArgJXClientSetting As New SyvoVel.frmArgJXClientSetting(KeyCode, XmlPath, BinDirectory, WorkDirectory)
                    objfrmArgJXClientSetting.ShowDialog()
                    objfrmArgJXClientSetting.Dispose()
                Case "JX_NEO"
                    ' The NEO settings file is read straight into a DataSet for the dialog; if it
                    ' is missing, ReadXml throws and the Catch below reports it.
                    Dim strNeoXmlFileName As String = System.IO.Path.Combine(XmlPath, "CommunicationNeo.Xml")
                    Dim pokIncomingDirectory As New System.Data.DataSet
                    pokIncomingDirectory.ReadXml(strNeoXmlFileName)

                    Dim objfrmNeoCommSettingForITRN As New CylaNor.frmNeoCommSettingForITRN(ChainCode, KeyCode, pokIncomingDirectory)
                    objfrmNeoCommSettingForITRN.ShowDialog()
                    objfrmNeoCommSettingForITRN.Dispose()
            End Select
        Catch ex As Exception
            ' Any failure while opening a dialog is shown with its message and stack trace, and
            ' this form stays open.
            MsgBox("画面表示に想定外のエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        '機能：Toolbar内ののボタンクリックする時の処理
        '引数：system.object
        '戻値：なし

        'Closeボタン
        If EditChangeFlg = True Then '編集中の場合
            ' Any answer other than Yes keeps the form open with the edits intact.
            If MsgBox("編集中です。" & vbCrLf & "編集内容を破棄して終了してよろしいですか？", _
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                      Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        'Close処理を行う
        Me.Dispose()
    End Sub

    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        '機能：Toolbar内ののボタンクリックする時の処理
        '引数：system.object
        '戻値：なし
        Try
            ' Buttons are told apart by position in ToolBar2: 0 is cancel, 1 is save, and any
            ' other index does nothing.
            Select Case ToolBar2.Buttons.IndexOf(e.Button)

                Case 0 '取消ボタン

                    If EditChangeFlg = True Then
                        If MsgBox("編集中です。" & vbCrLf & "編集内容を破棄してよろしいですか？", _
                                MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                Me.Text) <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    '取消処理を行う
                    Dim tmp As String = CommXml.getUserUseProtocol()
                    ' Cancel reloads the stored protocol; if its key has no display name, the
                    ' combo keeps whatever it showed.
                    If CommXml.ProtocolNameHash.Contains(tmp) Then
                        Me.cboProtcol.Text = CommXml.ProtocolNameHash.Item(tmp)
                    End If
                Case 1 '保存ボタン
                    If Me.cboProtcol.Text = "" Then
                        MsgBox("使用するプロトコルを選択してください", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If
                    If Me.cboProtcol.SelectedIndex < 0 Then
                        MsgBox("使用するプロトコルを選択してください", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If
                    ' The protocol key, not the display name, is stored, and the result decides
                    ' which message the user sees.
                    Dim result As Boolean = CommXml.setUserProtocol(CommXml.ProtocolKey.Item(Me.cboProtcol.SelectedIndex))
                    If result = False Then
                        MsgBox("保存に失敗しました", MsgBoxStyle.Critical, Me.Text)
                    Else
                        MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
                    End If
            End Select
        Catch ex As Exception
            MsgBox("画面表示に想定外のエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Try
            Dim wPokIncomingDirectory As New System.Data.DataSet
            Dim pokIncomingDirectory As New System.Data.DataSet
            Dim pormesg As String = 0
            Dim objScreenCtrl As New GarleDex.clsScreenCtl

            ' Branding is optional: any error reading the system XML is swallowed, so the form
            ' still loads with its default look.
            Try
                'IT2Systemファイル読込
                pokIncomingDirectory.ReadXml(IO.Path.Combine(XmlPath, "..\IT2System.xml"))
                ' Only the first OEM_SYSTEM row is read, and only a TYPE equal to 1 switches the
                ' icon, background and toolbar images.
                Dim tmpType As String = pokIncomingDirectory.Tables.Item(c_OEM_SYSTEM).Rows(0).Item(c_TYPE)
                ' The OEM helper is initialised with the wk directory two levels above XmlPath
                ' before the branding is applied.
                Call objScreenCtrl.initOEM(System.IO.Path.Combine(XmlPath, "..\..\wk\"))
                Select Case tmpType
                    Case 1
                        Call objScreenCtrl.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                        Me.ToolBar1.ImageList = Me.oemImageList
                        Me.ToolBarButton1.ImageIndex = 0
                End Select
            Catch ex As Exception

            End Try

            commInfo = New clsCommunicationInfo
            commInfo.P_CHAIN_CODE = ChainCode
            commInfo.P_USER_CODE = KeyCode
            commInfo.P_XML_DIR = XmlPath

            ' CommXml is created only here, and initCiDs runs before ProtocolKey and
            ' ProtocolNameHash are read, so both handlers assume OnLoad has completed.
            CommXml = New clsCommXml(Me.XmlPath, Me.KeyCode)
            CommXml.initCiDs()

            Me.cboProtcol.Items.Clear()
            ' Combo item i is the display name of ProtocolKey(i), which sets up the index
            ' alignment the handlers rely on.
            For i As Integer = 0 To CommXml.ProtocolKey.Count - 1
                cboProtcol.Items.Add(CommXml.ProtocolNameHash.Item(CommXml.ProtocolKey.Item(i)))
            Next


            Dim privanoIndex As Integer = CommXml.ProtocolKey.IndexOf("JX_PRIVANO")

            ' Client app 1 offers JX_ARGO only from among the three, while any other value
            ' (including the default 0) hides JX_ARGO. For example, with keys {JX_PRIVANO, JX_ARGO,
            ' JX_NEO} and value 1, only JX_ARGO remains at index 0.
            If JXClientApp = 1 Then
                If CommXml.ProtocolKey.Contains("JX_PRIVANO") Then
                    ' The combo item is removed first, while the key can still be found by
                    ' IndexOf; removing the key first would make that lookup fail.
                    cboProtcol.Items.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_PRIVANO"))
                    CommXml.ProtocolKey.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_PRIVANO"))
                End If
                If CommXml.ProtocolKey.Contains("JX_NEO") Then
                    cboProtcol.Items.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_NEO"))
                    CommXml.ProtocolKey.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_NEO"))
                End If
            Else
                If CommXml.ProtocolKey.Contains("JX_ARGO") Then
                    cboProtcol.Items.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_ARGO"))
                    CommXml.ProtocolKey.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_ARGO"))
                End If

            End If
            ' The stored protocol is preselected only when initUcDs returns True; otherwise the
            ' combo stays empty and save asks for a choice.
            If CommXml.initUcDs = True Then
                Dim tmp As String = CommXml.getUserUseProtocol()
                If CommXml.ProtocolNameHash.Contains(tmp) Then
                    Me.cboProtcol.Text = CommXml.ProtocolNameHash.Item(tmp)
                End If
            End If
        Catch ex As Exception
            MsgBox("画面表示に想定外のエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
        ' The base OnLoad runs outside the Try, so Load event handlers still fire even when setup
        ' above failed.
        MyBase.OnLoad(e)
    End Sub

End Class
