' A launcher form for the program's menus. OnLoad reads its title, labels, version and site URLs
' from a settings XML file and fills the chain combo from NewSystem. It opens the history database
' and then preselects a chain. Picking a chain fills the user combo, passes the fifteen panel
' buttons to NewSystem and shows the master toolbar. Clicks on the panel buttons all go to
' cmd_Click, which was wired in the constructor and passes the button's Name to
' NewSystem.menuStart. NewSystem is shared by every handler and is Nothing until OnLoad creates
' it. blnEndMsgFlg decides whether closing asks for confirmation and logs the shutdown.
Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class FrmZallalix

    ''' <summary>
    ''' Combo entries have the form "code:name". Splitting on this separator and taking element 0
    ''' gives the code, so "001:Name" yields "001".
    ''' </summary>
    Const c_strSep As String = ":"

    Private SystemFlg As Boolean = False

    ''' <summary>
    ''' Created in OnLoad, not in the constructor. Every event handler below calls through it, so it
    ''' must not run before OnLoad has set it.
    ''' </summary>
    Private NewSystem As IT2DLLctl.clsIT2SystemStart
    ''' <summary>
    ''' Resolved as "..\conf\IT2System.xml" relative to the folder returned by NewSystem.getMyPath.
    ''' </summary>
    Const SystemXml As String = "IT2System.xml"

    Const ProgramName As String = "Zallalix"
    '2009/05/22 BMS対応
    Private blnEndMsgFlg As Boolean = True              '終了メッセージ表示フラグ

    Private Const c_OLD_SYSTEM_KEY_WORD As String = "[非BMSシステム]"
    Private Const c_NEW_SYSTEM_COMBO_TITLE As String = "◇◇◇"
    Private Const c_OLD_SYSTEM_COMBO_TITLE As String = "◆◆◆"

    ''' <summary>
    ''' Created in both constructors. It is used only by the chain selection handler and the two
    ''' license check functions.
    ''' </summary>
    Private License As PriroTia.clsLicenseCheck        'ライセンスチェックDLL

    ''' <summary>
    ''' OnLoad compares this value exactly against the code part of each chain entry. An empty value
    ''' lets OnLoad pick the default entry instead.
    ''' </summary>
    Public strStartChainCode As String                  '起動時指定チェーンコード
    ''' <summary>
    ''' Public and read only in OnLoad. When True, a level-9 warning is written to the history right
    ''' after the startup entry.
    ''' </summary>
    Public blnLastProcNGFlg As Boolean = False         '異常終了フラグ

    Private IE_PROGRAM As String = "Internet Explorer\IExplore.exe"

    ' 2013/04  URL変更対応
    Private strSupportSiteURL As String = "http://www.support-site.example/AE/index.jsp"     'サポートサイト
    ''' <summary>
    ''' This and the support site URL are defaults. OnLoad replaces each one only when the XML
    ''' supplies a non-empty value.
    ''' </summary>
    Private strVersionUpURL As String = "http://www.support-site.example/AE/verup/index.jsp"     'バージョンアップサイト
    Private strInfoURL As String = "http://www.support-site.example/AE/Info/index.jsp"           '最新情報
    ''' <summary>
    ''' Re-entrancy guard for cmd_Click. While one menu is starting, further panel button clicks are
    ''' ignored.
    ''' </summary>
    Private ClickFlg As Boolean = False

    ''' <summary>
    ''' LPsubNew must run after InitializeComponent, because it walks ctlPanelMenu's existing
    ''' controls to attach the click handler.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        LPsubNew()

        License = New PriroTia.clsLicenseCheck
    End Sub

    '2009/05/22 BMS対応
    ''' <summary>
    ''' チェーンコード指定を許可
    ''' </summary>
    ''' <param name="paraChainCode"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal paraChainCode As String)
        ' Same setup as the parameterless constructor, but it also stores a chain code that OnLoad
        ' will try to preselect.
        MyBase.New()

        InitializeComponent()
        LPsubNew()

        License = New PriroTia.clsLicenseCheck
        '起動時指定チェーンコード
        strStartChainCode = paraChainCode
    End Sub

    '2009/05/22 BMS対応
    ''' <summary>
    ''' 起動処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Any failure during startup is shown in a message box with its stack trace. The form
        ' still appears, possibly with an empty chain combo.
        Try
            MyBase.OnLoad(e)


            NewSystem = Nothing
            ' Created first because the XML path below is built from NewSystem.getMyPath.
            NewSystem = New IT2DLLctl.clsIT2SystemStart
            Dim clsXml As New clsIT2SystemXml
            '2009/06/21 バージョン情報表示対応
            clsXml.initReadXml(System.IO.Path.Combine(NewSystem.getMyPath, "..\conf\" + SystemXml))

            '2009/06/21 バージョン情報表示対応
            Me.Text = clsXml.getAppName + "  version " + clsXml.getVersion
            ' The captions of the chain and user labels come from the XML, so the same form can be
            ' relabelled without code changes.
            Me.lblChain.Text = clsXml.getLableChain
            Me.lblVender.Text = clsXml.getLableUser
            Me.lblVersion.Text = clsXml.getVersion
            Me.lblCopyRight.Text = clsXml.getCopyRight

            ' 2013/04  URL変更対応
            'Internet遷移URL
            If clsXml.getSupportUrl <> String.Empty Then
                strSupportSiteURL = clsXml.getSupportUrl
            End If
            If clsXml.getVerupUrl <> String.Empty Then
                strVersionUpURL = clsXml.getVerupUrl
            End If
            If clsXml.getInfoUrl <> String.Empty Then
                strInfoURL = clsXml.getInfoUrl
            End If

            '2009/05/22 BMS対応
            '   チェーン選択実行時に非表示に変更
            '最初は非表示
            LPsubMenueHide()
            '最初はすべて
            makeChainComboBox()

            '2009/05/22 BMS対応
            '   システム起動用履歴を作成
            NewSystem.info.setHistoryDBOpen()
            ' The history DB must be opened before any setProcHistory call. Level 0 is used for
            ' information entries and 9 for warnings.
            NewSystem.info.setProcHistory("システム：情報", "システム起動", 0)
            '異常終了していたら警告を出力
            If blnLastProcNGFlg Then
                NewSystem.info.setProcHistory("システム:警告", "前回終了時に異常終了警告", 9)
            End If

            ''2009/05/22 BMS対応
            '起動時指定チェーンコードがある場合
            Me.Refresh()
            ' Each SelectedIndex assignment below raises cboChain_SelectedIndexChanged, which
            ' builds the menus for the chosen entry.
            Me.Activate()
            ' For example, with entries "◇◇◇" and "001:A" and a start code of "001", entry 1 is
            ' selected. The match compares the text before the first separator.
            If strStartChainCode <> String.Empty Then
                For i As Integer = 0 To cboChain.Items.Count - 1
                    If CStr(cboChain.Items(i)).Split(CChar(c_strSep))(0) = strStartChainCode Then
                        cboChain.SelectedIndex = i
                        Exit For
                    End If
                Next
                '一致するもの無しは0番目
                If cboChain.SelectedIndex <= 0 Then
                    ' After the Clear in makeChainComboBox the index is -1 when nothing matched.
                    ' Falling back to 0 selects the first entry, which the handler treats as a
                    ' title row when it holds the title mark or no separator.
                    cboChain.SelectedIndex = 0
                End If
            Else
                If cboChain.Items.Count > 1 Then
                    ' Entry 1 is chosen only when it looks like a real "code:name" chain, for
                    ' example "001:A" below a title row at 0. Otherwise entry 0 is selected, which
                    ' the handler treats the same way.
                    If CStr(cboChain.Items(1)).IndexOf(c_strSep) >= 0 Then
                        cboChain.SelectedIndex = 1
                    Else
                        '従来システムが存在しない場合
                        cboChain.SelectedIndex = 0
                    End If
                Else
                    '新旧システムが存在しない場合
                    cboChain.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            ' Only a message is shown here. Nothing is rethrown, so loading continues with
            ' whatever state was reached.
            MsgBox("起動に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
        End Try
    End Sub

    ''' <summary>
    ''' 利用可能なチェーンコンボボックスにリスト登録
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function makeChainComboBox() As Boolean
        Try
            cboChain.Items.Clear()
            ' The returned array is cast to Object() and cloned before AddRange. The combo
            ' therefore holds its own array rather than the one NewSystem returned.
            Dim strchainList As Object() = DirectCast(DirectCast(NewSystem.getChainList(), Object()).Clone, Object())
            cboChain.Items.AddRange(DirectCast(strchainList.Clone, Object()))
            '処理メニューは削除
            cboChain.Items.RemoveAt(cboChain.Items.Count - 1)
            Return True
        Catch ex As System.Exception
            MsgBox("画面作成に失敗しました" _
            & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
            Return False
        End Try

    End Function

    '画面クロージング時
    '2009/05/22 BMS対応
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        ' With the flag False the method returns without asking, logging or calling the base
        ' OnClosing.
        If Me.blnEndMsgFlg Then
            If MsgBox("終了します。宜しいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, ProgramName) = vbNo Then
                e.Cancel = True
            Else
                Try
                    ' History errors are swallowed so that a failing log never stops the close.
                    NewSystem.info.setProcHistory("システム：情報", "ＢＭＳ対応システム終了", 0)
                    NewSystem.info.setHistoryDBClose()
                Catch ex As System.Exception

                End Try
            End If
            MyBase.OnClosing(e)
        End If
    End Sub

    '2009/05/22 BMS対応
    '   チェーン選択実行時に非表示に変更
    '   新〜新システム
    Private Sub ChangeSystem(Optional ByVal selectChainCode As String = "")
        Try

            '処理メニューボタンを消去
            LPsubMenueHide()

            'チェーン別起動処理
            '2009/05/22 BMS対応
            'DLL作り直し
            Dim startProc As New IT2ProcessCtl.clsProcessCtl
            '2009/05/22 BMS対応
            'iTeran終了用のフラグを持たせる
            Me.Hide()
            '起動時終了メッセージを表示しない
            blnEndMsgFlg = False
            strStartChainCode = selectChainCode
            startProc.WaitScreenStart()
            '  2014.04  業務メニュー切り替え対応
            startProc.StartProcess(9, strStartChainCode)
            '2013/04  ウェイト対応
            startProc.WaitScreenEnd()
            startProc.setProcessActive(startProc.getProcessNo2Name(9))
            Me.Close()
            '2013/04  ウェイト対応
            startProc.quateRenEndProc(clsConstQUATEREN.EndFlgKind.CONFIRM_END_NO_FORCED_ENDLOG)

        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    '2009/05/22 BMS対応
    'iTERAN処理起動イベント
    ''' <summary>
    ''' チェーンコンボ選択処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboChain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChain.SelectedIndexChanged
        Dim setent As New Collection()
        Dim chainCode As String
        Dim chainname As String
        Dim strbuf As String
        Dim i As Integer
        Dim wktxt As String

        '2013/04 トライアル対応 ライセンス確認済みフラグ
        Dim blnLicenseCheckOK As Boolean = True

        ' An empty or whitespace-only text counts as no selection and only hides the menu.
        If cboChain.SelectedIndex < 0 _
        Or Trim(cboChain.Text) = String.Empty Then  '未選択の場合
            LPsubMenueHide()
            Exit Sub
        End If
        ' Title rows hold c_NEW_SYSTEM_COMBO_TITLE or have no "code:name" separator. Selecting one
        ' only hides the menu.
        If cboChain.Text.IndexOf(c_NEW_SYSTEM_COMBO_TITLE) >= 0 _
        Or cboChain.Text.IndexOf(c_strSep) < 0 Then
            LPsubMenueHide()
            Exit Sub
        End If


        ' チェーンコード、チェーン名を取得する
        wktxt = cboChain.Text
        'チェーンコード、チェーン名を抽出
        chainCode = wktxt.Substring(0, wktxt.IndexOf(":"))      '"001:チェーン名"の場合"001"("001:チェーン名"→"001","チェーン名")
        ' Only the text between the first and second separator becomes the name, so "001:A:B"
        ' gives "A".
        If wktxt.Split(CChar(":")).Length >= 2 Then
            chainname = wktxt.Split(CChar(":"))(1)
        End If

        'ライセンスチェック
        Dim dtTrialLimit As Date
        ' Any exception during the license step hides the menu and ends the handler before the
        ' menu is built.
        Try

            ' 2013/04 トライアル対応
            blnLicenseCheckOK = False

            ' 2013/04 トライアルライセンス解除
            If blnLicenseCheckOK Then
                'ライセンスチェック(quateRen/AE各チェーン試用版期限チェック)
                If Not License.checkChainTrialLimit(chainCode, dtTrialLimit) Then
                    MsgBox("試用版期限 " & Format(dtTrialLimit, "yyyy年MM月dd日") & " を超過したため、ご利用いただくことは出来ません。", MsgBoxStyle.Critical, MyBase.Text)
                    ' 2013/04  トライアル対応
                    LPsubMenueHide()
                    Exit Sub
                Else
                    MsgBox("【試用版】です。" & vbCrLf & vbCrLf & "試用版期限 " & Format(dtTrialLimit, "yyyy年MM月dd日") & " までご利用いただけます", MsgBoxStyle.Information, MyBase.Text)

                End If
            End If


        Catch ex As System.Exception
            MsgBox("ライセンス確認処理に失敗しました" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "quateRen/AE")
            ' 2013/04  トライアル対応
            LPsubMenueHide()
            Exit Sub
        End Try


        ' 2013/04 トライアル対応なのではっきり値を代入
        If blnLicenseCheckOK Then
            ' lblTrial simply mirrors blnLicenseCheckOK as it stands after the license step.
            Me.lblTrial.Visible = True
        Else
            Me.lblTrial.Visible = False
        End If


        '新業務メニュー構築
        startNewSystem()
        '2009/07/14 MSフラグ削除 ③
        Me.ToolBarMaster.Visible = True
        '利用会社を選択状態に
        'cboVender処理
        If cboVender.Items.Count > 0 Then
            ' Selecting index 0 raises cboVender_SelectedIndexChanged, which passes that user's
            ' code to NewSystem.
            cboVender.SelectedIndex = 0
        End If

        'カーソルを表示
        Cursor.Show()

    End Sub

    'ライセンスチェック(BMS)
    Private Function CheckLicenseBms() As Boolean
        Try
            If Not License.BmsLicenseCheck Then
                Dim frmInputLicense As New PriroTia.frmBmsLicenseInput()
                frmInputLicense.ShowDialog()
                frmInputLicense.Dispose()
                If Not License.BmsLicenseCheck Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'ライセンスチェック(チェーン)
    Private Function CheckLicenseChain(ByVal strChainCode As String, _
                                       ByVal strChainName As String) As Boolean
        Try
            If Not License.ChainLicenseCheck(strChainCode) Then
                Dim frmInputLicense As New PriroTia.frmChainLicenseInput(strChainCode, strChainName)
                frmInputLicense.ShowDialog()
                frmInputLicense.Dispose()
                If Not License.ChainLicenseCheck(strChainCode) Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '2009/06/21 修正
    '   初期表示に役職外利用者情報も含める
    '   IDとユーザー名を入れる
    '[新システムを立ち上げ処理]
    Private Function startNewSystem() As Boolean
        ' The chain code is passed to NewSystem before the history entry, the user list and the
        ' button registration. All three calls run after it, in that order.
        Try
            '2009/06/21 追加
            NewSystem.setChainCode(Me.cboChain.Text.Split(CChar(c_strSep))(0))
            NewSystem.info.setProcHistory("システム：情報", "ＢＭＳ対応システム起動", 0)
            cboVender.Items.Clear()


            ' Same double clone as the chain list, so the user combo does not share NewSystem's
            ' array.
            Dim usrList As Object() = DirectCast(DirectCast(NewSystem.getUserList(), Object()).Clone, Object())
            cboVender.Items.AddRange(DirectCast(usrList.Clone, Object()))

            '各ボタンのインスタンストレース
            NewSystem.getMenuButtonObj(Me.Button1)
            NewSystem.getMenuButtonObj(Me.Button2)
            NewSystem.getMenuButtonObj(Me.Button3)
            NewSystem.getMenuButtonObj(Me.Button4)
            NewSystem.getMenuButtonObj(Me.Button5)
            NewSystem.getMenuButtonObj(Me.Button6)
            NewSystem.getMenuButtonObj(Me.Button7)
            NewSystem.getMenuButtonObj(Me.Button8)
            NewSystem.getMenuButtonObj(Me.Button9)
            NewSystem.getMenuButtonObj(Me.Button10)
            NewSystem.getMenuButtonObj(Me.Button11)
            NewSystem.getMenuButtonObj(Me.Button12)
            NewSystem.getMenuButtonObj(Me.Button13)
            NewSystem.getMenuButtonObj(Me.Button14)
            NewSystem.getMenuButtonObj(Me.Button15)

        Catch ex As System.Exception
            MsgBox("メニュー画面作成に失敗しました" _
            & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "quateRen/AE")

        End Try
    End Function

    ''' <summary>
    ''' The user code is the text before the first separator. When SelectedIndex is -1 the text is
    ''' empty and an empty code is passed.
    ''' </summary>
    Private Sub cboVender_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVender.SelectedIndexChanged
        Try
            'chainmst=========================
            NewSystem.setUserName(cboVender.Text.Split(CChar(c_strSep))(0))

        Catch ex As System.Exception
            MsgBox("画面処理にて予期せぬエラーが発生しました。" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "quateRen/AE")
        End Try
    End Sub

    '2009/04/22
    'Toolーボタン　右上「利用会社の登録」
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBarMaster.ButtonClick
        ' A chain must be selected first. The chain mode then decides which extra menu opens: the
        ' vendor-special menu for BMS_NEW, and the user master menu for every other mode.
        Try
            'chainmst=========================
            If cboChain.Text = "" Then
                MsgBox(lblChain.Text + "が選択されていません", MsgBoxStyle.Information, ProgramName)
                Exit Sub
            End If
            Select Case NewSystem.info.CHAIN_MODE
                Case clsConstQUATEREN.ChainMode.BMS_NEW
                    NewSystem.extraMenuStart(IT2DLLctl.clsIT2SystemStart.ExtraMenuNameKind.VENDER_SPECIAL)
                Case Else
                    NewSystem.extraMenuStart(IT2DLLctl.clsIT2SystemStart.ExtraMenuNameKind.USER_MASTER)
            End Select
            '利用者コンボリフレッシュ
            cboVender.Items.Clear()

            ' The user list is reloaded because the extra menu may have changed it.
            Dim usrList As Object() = DirectCast(DirectCast(NewSystem.getUserList(), Object()).Clone, Object())
            cboVender.Items.AddRange(DirectCast(usrList.Clone, Object()))

            '利用会社設定抹消(0番を選択)。
            '何もしないと0番になっちゃう。あえて何もしない時はこれいれないと。
            cboVender.SelectedIndex = -1
            '変なの持ってると電文作成で詰まるから。
            NewSystem.setUserName("")

        Catch ex As System.Exception
            MsgBox("利用会社登録処理に失敗しました" _
            & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
        End Try
    End Sub
    'Toolーボタン　上「各種操作」
    Private Sub ToolBar1_ButtonClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Try
            ' The position of the clicked button in ctlToolBar picks the action: 0 shows system
            ' information and 1 shows the history. Any other position does nothing.
            Dim index As Integer = ctlToolBar.Buttons.IndexOf(e.Button)
            Select Case index
                Case 0
                    NewSystem.extraMenuStart(IT2DLLctl.clsIT2SystemStart.ExtraMenuNameKind.SHOW_SYSTEM)
                Case 1
                    NewSystem.extraMenuStart(IT2DLLctl.clsIT2SystemStart.ExtraMenuNameKind.SHOW_HISTORY)
            End Select


        Catch ex As System.Exception
            MsgBox("ツールボタン処理にて予期せぬエラーが発生しました" _
                & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "quateRen/AE")
        End Try
    End Sub

    ''2013/04 ｸﾘｯｸ回数制御、ｶｰｿﾙ表示対応
    Private Sub cmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' ClickFlg is reset on both the normal and the exception path, so a failed start does
            ' not leave the panel locked.
            If ClickFlg = True Then
                Exit Sub
            End If
            ClickFlg = True

            ' The clicked button's Name is what tells NewSystem which menu to start.
            NewSystem.menuStart(DirectCast(sender, Button).Name)

            '2013/04 強制終了フラグチェック
            If NewSystem.info.FORCED_END_FLG = True Then
                '強制終了の場合、quateRen/AEを終了
                '2009/05/22 BMS対応
                blnEndMsgFlg = False
                ' Because blnEndMsgFlg is now False, OnClosing closes without prompting or
                ' logging.
                Me.Close()
            End If
            ClickFlg = False

        Catch ex As System.Exception
            ClickFlg = False
            MsgBox("画面表示に失敗しました" _
            & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
        End Try
    End Sub


    'システム起動時のボタン非表示
    Private Sub LPsubMenueHide()
        Try

            '2009/02/10
            'Toolーボタン消去
            ToolBarMaster.Visible = False
            '利用会社消去
            cboVender.Items.Clear()
            '処理メニュー消去*******************
            Dim cmd As New Button
            ' Only direct children of ctlPanelMenu whose runtime type is exactly Button are
            ' hidden. Nested controls and Button subclasses fail the type test and are left as
            ' they are.
            For Each obj As Control In Me.ctlPanelMenu.Controls
                If (Not (obj.GetType() Is cmd.GetType())) Then
                Else
                    obj.Visible = False
                End If
            Next obj

        Catch ex As System.Exception
            MsgBox("画面表示に失敗しました" _
            & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
        End Try
    End Sub


    'クリックイベントをすべてのコントロールに追加する
    Private Sub LPsubNew()
        ' Uses the same exact-type test as LPsubMenueHide, so the buttons that get hidden are the
        ' same ones wired to cmd_Click.
        Dim cmd As New Button
        For Each obj As Control In Me.ctlPanelMenu.Controls
            If (Not (obj.GetType() Is cmd.GetType())) Then
            Else
                AddHandler obj.Click, AddressOf cmd_Click
            End If
        Next obj
    End Sub

    Private Sub ToolBarEnd_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBarEnd.ButtonClick
        ' This close goes through OnClosing, so it asks for confirmation whenever blnEndMsgFlg is
        ' still True.
        Me.Close()
    End Sub
End Class
