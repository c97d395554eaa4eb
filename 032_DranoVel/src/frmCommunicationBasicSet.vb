' Lets the user choose which communication protocol is used, open that protocol's detailed
' settings dialog, and save the choice. On load, the form reads a system XML to decide on OEM
' branding. It then fills a combo box from clsCommXml in ProtocolKey order, drops protocols
' according to JXClientApp, and preselects the saved protocol. Later handlers use the combo's
' SelectedIndex directly as an index into CommXml.ProtocolKey, so the two lists must stay in step.
' The cancel and close actions ask for confirmation only while EditChangeFlg is True.
Option Explicit On
Imports TelteVik
Imports IT2logger
Imports IT2Common
Imports IT2HistoryClass
Imports TorlaVel
Imports SyvoVel
Imports CylaNor
Imports GarleDex

''' <summary>
''' Communicationの基本設定用画面
''' </summary>
''' <remarks></remarks>
Partial Public Class frmCommunicationBasicSet
    Inherits System.Windows.Forms.Form

#Region "メンバー定数・変数"

    '''' <summary>システムXML</summary>
    Private XmlPath As String
    '''' <summary>担当CD</summary>
    Private KeyCode As String
    '''' <summary>チェーンコード</summary>
    Private ChainCode As String
    '''' <summary>入力エラーチェック</summary>
    Private EditChangeFlg As Boolean
    '''' <summary>Comm用のD*クラス</summary>
    Private CommXml As clsCommXml
    '''' <summary>共通情報クラス</summary>
    Private commInfo As clsCommunicationInfo
    '''' <summary>JXClient用のアプリケーション</summary>
    Private JXClientApp As Integer = 0

    '''' <summary>システムXMLファイル名</summary>
    Private Const SystemXml As String = "IT2System.xml"
    ''' <summary>
    ''' Table and column names looked up in the system XML. OnLoad treats TYPE in the first row of
    ''' OEM_SYSTEM as the OEM flag.
    ''' </summary>
    Private c_OEM_SYSTEM As String = "OEM_SYSTEM"
    Private c_TYPE As String = "TYPE"

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' COMM基本設定コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal paraXmlPath As String, ByVal paraChainCode As String, ByVal paraKeyCode As String)

        '
        ' Windows フォーム デザイナ サポートに必要です。
        '
        InitializeComponent()

        '外部パラメータ定義
        XmlPath = paraXmlPath
        KeyCode = paraKeyCode
        ChainCode = paraChainCode

    End Sub

    ''' <summary>
    ''' COMM基本設定コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal paraXmlPath As String, ByVal paraChainCode As String, ByVal paraKeyCode As String, ByVal paraJXClientApp As Integer)

        '
        ' Windows フォーム デザイナ サポートに必要です。
        '
        InitializeComponent()

        '外部パラメータ定義
        XmlPath = paraXmlPath
        KeyCode = paraKeyCode
        ChainCode = paraChainCode
        ' Used only by OnLoad to decide which protocol keys are removed from the list.
        JXClientApp = paraJXClientApp

    End Sub

#End Region

#Region "イベント定義"

    ''' <summary>
    ''' COMM基本設定画面ロード処理
    ''' </summary>
    ''' <remarks>保存されているプロトコルコードを画面起動時デフォルト選択する</remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try

            Dim objDS As DataSet
            Dim Flg As String
            Dim myXml As String
            Dim objMap As String
            Dim objScreen As GarleDex.clsScreenCtl

            objDS = New DataSet

            'フラグマップパラメータ定義
            objMap = CStr(0)

            'OEM読込み
            objScreen = New GarleDex.clsScreenCtl
            ' Any failure in OEM setup is swallowed by the empty inner Catch, so the form still
            ' loads with its default look. Examples are a missing file, a missing table or row, or
            ' a TYPE value that is not numeric.
            Try
                ' The "..\" prefix makes the system XML resolve to the parent directory of
                ' XmlPath, not to XmlPath itself.
                myXml = IO.Path.Combine(XmlPath, "..\" & SystemXml)
                objDS.ReadXml(myXml)

                Flg = CStr(objDS.Tables(c_OEM_SYSTEM).Rows(0)(c_TYPE))
                objScreen.initOEM(System.IO.Path.Combine(XmlPath, "..\..\wk\"))
                ' The flag is converted numerically, so "1" and "1.0" both turn on OEM branding.
                ' Any other number leaves the default images.
                If CDbl(Flg) = 1 Then
                    'OEM処理
                    objScreen.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                    'OEMイメージリスト設定
                    ToolBar1.ImageList = oemImageList
                    ' Points the close button at the first image of the OEM image list that
                    ' replaced the toolbar's list.
                    ToolBarButton1.ImageIndex = 0
                End If
            Catch ex As Exception
            End Try

            'COMM共通情報クラス生成
            commInfo = New clsCommunicationInfo()
            commInfo.P_CHAIN_CODE = ChainCode
            commInfo.P_USER_CODE = KeyCode
            commInfo.P_XML_DIR = XmlPath
            CommXml = New clsCommXml(XmlPath, KeyCode)

            '全CI読込処理
            CommXml.initCiDs()

            '登録済みプロトコルの作成
            cboProtcol.Items.Clear()
            ' Item i of the combo is the display name of ProtocolKey(i). Button1_Click and the
            ' save action depend on this alignment when they map SelectedIndex back to a key.
            For intcnt As Integer = 0 To CommXml.ProtocolKey.Count - 1
                cboProtcol.Items.Add(CommXml.ProtocolNameHash(CommXml.ProtocolKey(intcnt)))
            Next

            '使用するプロトコルがアクティブシステム毎の場合
            Dim strKey As String
            Dim intIdx As Integer = -1
            intIdx = CommXml.ProtocolKey.IndexOf("JX_PRIVANO")

            ' When JXClientApp is 1, JX_PRIVANO and JX_NEO are hidden. Otherwise JX_ARGO is hidden.
            ' The three-argument constructor leaves JXClientApp at 0.
            If JXClientApp = 1 Then
                If CommXml.ProtocolKey.Contains("JX_PRIVANO") Then
                    ' The combo item is removed before the key, because its index is found through
                    ' ProtocolKey. Removing the key first would make IndexOf return -1, and
                    ' RemoveAt would then throw.
                    cboProtcol.Items.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_PRIVANO"))
                    CommXml.ProtocolKey.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_PRIVANO"))
                End If

                If CommXml.ProtocolKey.Contains("JX_NEO") Then
                    cboProtcol.Items.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_NEO"))
                    CommXml.ProtocolKey.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_NEO"))
                End If
            Else
                ' Uses the same combo-then-key removal order as above, for the opposite
                ' JXClientApp case.
                If CommXml.ProtocolKey.Contains("JX_ARGO") Then
                    cboProtcol.Items.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_ARGO"))
                    CommXml.ProtocolKey.RemoveAt(CommXml.ProtocolKey.IndexOf("JX_ARGO"))
                End If
            End If

            '全UC読込処理
            If CommXml.initUcDs() = True Then

                '登録済みプロトコル表示
                strKey = CommXml.getUserUseProtocol()

                ' The lookup goes through ProtocolNameHash, which is not filtered. A saved
                ' protocol that was hidden above still passes this test, but its name matches no
                ' combo item, so SelectedIndex stays below zero and the later checks reject it.
                If CommXml.ProtocolNameHash.Contains(strKey) Then
                    cboProtcol.Text = CStr(CommXml.ProtocolNameHash(strKey))
                End If

            End If

        Catch ex As Exception
            ' The dialog shows the message and stack trace. Execution then continues to the base
            ' OnLoad, so Load handlers still run after a failure.
            MsgBox("画面表示に想定外のエラーが発生しました" & vbCrLf & _
                        ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
        ' Called last, so Load subscribers see the combo already filled and preselected.
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' 詳細設定ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            'プロトコル選択チェック処理
            If cboProtcol.Text = "" Then
                MsgBox("使用するプロトコルを選択してください", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            If cboProtcol.SelectedIndex < 0 Then
                MsgBox("使用するプロトコルを選択してください", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            ' Converts the selected position into a protocol key through the aligned ProtocolKey
            ' list. Keys without a Case do nothing.
            Select Case CommXml.ProtocolKey(cboProtcol.SelectedIndex)
                Case "JX_PRIVANO"
                    ' Both paths resolve two levels above XmlPath. They are passed in the same
                    ' argument order to clsPrivanoControl and frmPrivanoSetting.
                    Dim binPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(XmlPath, ("..\..\wk")))
                    Dim wrkPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(XmlPath, ("..\..\bin2")))
                    Dim clsCtl As clsPrivanoControl = New clsPrivanoControl(wrkPath, XmlPath, binPath, False)
                    ' Stop before building the settings dialog when PRIVANO information cannot be
                    ' read.
                    If Not clsCtl.getPRIVANOInfo() Then
                        MsgBox("ACMSliteがインストールされていません。" & vbCrLf & _
                                    "ACMSliteインストール後、再度設定を行ってください", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If

                    'ACMS設定画面生成
                    Dim frmPrivano As New frmPrivanoSetting(KeyCode, XmlPath, wrkPath, binPath, False)
                    ' The dialog is modal, so Dispose runs only after the user closes it.
                    frmPrivano.ShowDialog()
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' released explicitly here.
                    frmPrivano.Dispose()
                    frmPrivano = Nothing

                Case "JX_ARGO"
                    '複数起動対応時にワークとバイナリの位置を変更する
                    Dim binPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(XmlPath, ("..\..\wk")))
                    Dim wrkPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(XmlPath, ("..\..\bin2")))

                    Dim frmArgJXClient As New frmArgJXClientSetting(KeyCode, XmlPath, wrkPath, binPath)
                    frmArgJXClient.ShowDialog()
                    frmArgJXClient.Dispose()
                Case "JX_NEO"
                    ' The NEO settings are read from CommunicationNeo.Xml inside XmlPath. If that
                    ' file is missing, ReadXml throws and the outer Catch reports the error.
                    Dim neoxmlpath As String = System.IO.Path.Combine(XmlPath, "CommunicationNeo.Xml")
                    Dim neoxmldat As New DataSet

                    neoxmldat.ReadXml(neoxmlpath)

                    Dim frmNeoSet As frmNeoCommSettingForITRN = New frmNeoCommSettingForITRN(ChainCode, KeyCode, neoxmldat)
                    frmNeoSet.ShowDialog()
                    frmNeoSet.Dispose()
                    frmNeoSet = Nothing
            End Select


        Catch ex As Exception
            MsgBox("画面表示に想定外のエラーが発生しました" & vbCrLf & _
                        ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じるボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Closing without a prompt happens whenever EditChangeFlg is False. Answering anything
        ' other than Yes keeps the form open.
        If EditChangeFlg = True Then
            '入力中のデータがある場合
            If MsgBox("編集中です。" & vbCrLf & "編集内容を破棄して終了してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        ' Disposing the form closes it without a separate Close call.
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' 取消または保存ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick

        Try

            ' The button's position in ToolBar2 picks the action: 0 cancels and 1 saves. Any other
            ' position falls through and does nothing.
            Select Case ToolBar2.Buttons.IndexOf(e.Button)
                Case 0
                    '取消
                    If EditChangeFlg = True Then
                        '入力中のデータがある場合
                        If MsgBox("編集中です。" & vbCrLf & "編集内容を破棄してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                        ' Cancelling restores the combo to the protocol currently stored for the
                        ' user. This happens only after the user confirms discarding the edits.
                        Dim strProtocol As String
                        strProtocol = CommXml.getUserUseProtocol()
                        If CommXml.ProtocolNameHash.Contains(strProtocol) Then
                            cboProtcol.Text = CStr(CommXml.ProtocolNameHash(strProtocol))
                        End If

                    End If
                Case 1
                    '保存
                    'プロトコル選択チェック処理
                    If cboProtcol.Text = "" Then
                        MsgBox("使用するプロトコルを選択してください", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If
                    ' Repeats the Button1_Click validation, so a protocol is saved only when a
                    ' real list item is selected.
                    If cboProtcol.SelectedIndex < 0 Then
                        MsgBox("使用するプロトコルを選択してください", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If

                    ' Saves the protocol key, not the display name, taken from the same
                    ' index-aligned ProtocolKey list. A False result reports the failure without
                    ' changing the selection.
                    If CommXml.setUserProtocol(CStr(CommXml.ProtocolKey(cboProtcol.SelectedIndex))) = False Then
                        '保存失敗
                        MsgBox("保存に失敗しました", MsgBoxStyle.Critical, Me.Text)
                    Else
                        '保存完了
                        MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
                    End If

            End Select

        Catch ex As Exception
            MsgBox("画面表示に想定外のエラーが発生しました" & vbCrLf & _
                        ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

#End Region

End Class
