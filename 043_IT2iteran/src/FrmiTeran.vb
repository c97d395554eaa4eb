' Runs a start-up menu form: on load it reads settings files from the conf folder next to the
' install path, fills the chain combo box, writes start-up entries to the history database and
' picks a first chain. Picking an entry in cboChain decides the next step. The DP entry or a
' legacy entry hands control to another program and closes this form. An ordinary "code:name"
' entry goes through the license and trial checks, and then startNewSystem loads that chain's user
' list and menu buttons into NewSystem. The menu buttons are wired to cmd_Click in the
' constructors, and cmd_Click passes the button's Name to NewSystem.menuStart. Closing asks for
' confirmation, may run the backup tool, runs AutoDataDelete and closes the history database,
' unless blnEndMsgFlg has been cleared first.
Imports System.Data
Imports System.IO

Imports IT2DLLctl
Imports IT2ProcessCtl
Imports WeldeVio

Partial Public Class FrmiTeran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Combo items hold a code before the first ":" and a display name after it. The code is cut
    ''' out with Split(...)(0) in most places and with Substring/IndexOf(":") in others.
    ''' </summary>
    Private Const c_strSep As String = ":"
    Private SystemFlg As Boolean = False
    ''' <summary>
    ''' Created in OnLoad. Every later handler uses it without a Nothing check, so they all depend
    ''' on OnLoad having got past this point.
    ''' </summary>
    Private NewSystem As IT2DLLctl.clsIT2SystemStart        '追加20090713MOD

    ''' <summary>
    ''' Only getiTERANVer uses this name; OnLoad builds the same conf path with a literal string.
    ''' </summary>
    Private Const SystemXml As String = "IT2System.xml"
    ''' <summary>
    ''' Used as the caption of most message boxes.
    ''' </summary>
    Private Const ProgramName As String = "quateRen/AE"

    ''' <summary>
    ''' When True, OnClosing asks for confirmation and runs backup, data deletion and history close.
    ''' ChangeSystem, ChangeSystemDp and a forced end in cmd_Click set it to False, and then
    ''' OnClosing skips its whole body, including the base OnClosing call.
    ''' </summary>
    Private blnEndMsgFlg As Boolean = True
    ''' <summary>
    ''' These three markers are matched as substrings of the combo text. The handler tests the
    ''' new-system title first, then the old-system title, then this keyword, so an item containing
    ''' more than one marker takes the first branch.
    ''' </summary>
    Private Const c_OLD_SYSTEM_KEY_WORD As String = "[非BMSシステム]"
    Private Const c_NEW_SYSTEM_COMBO_TITLE As String = "◇◇◇"   '追加20090713
    Private Const c_OLD_SYSTEM_COMBO_TITLE As String = "◆◆◆"   '追加20090713

    ''' <summary>
    ''' Created in both constructors. CheckLicenseBms, CheckLicenseChain and the trial-limit check
    ''' in cboChain_SelectedIndexChanged all use it.
    ''' </summary>
    Private License As PriroTia.clsLicenseCheck       '追加20181002

    ' '<Summary>
    ' ' FrmiTeran クラスのコンストラクタ
    ' '</Summary>
    Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Must run after InitializeComponent, because it attaches cmd_Click to the buttons that
        ' the designer puts into ctlPanelMenu.
        LPsubNew()

        License = New PriroTia.clsLicenseCheck        '追加20181002

        'InitializeComponent() 呼び出しの後で初期化処理を追加します
    End Sub
    ''' <summary>
    ''' Overload used when a caller wants a chain preselected and a start-up screen hidden once
    ''' loading ends.
    ''' </summary>
    Public Sub New(ByVal paraChainCode As String, ByRef paraStartDisp As FrmStartDisp)
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        LPsubNew()

        License = New PriroTia.clsLicenseCheck        '追加20181002

        ' OnLoad reads both values. It selects the combo item whose code matches strStartChainCode
        ' and hides objStartDisp.
        strStartChainCode = paraChainCode
        objStartDisp = paraStartDisp
        'InitializeComponent() 呼び出しの後で初期化処理を追加します
    End Sub

    ''' <summary>
    ''' Loads the DP settings from the first row of the first table: columns USE, DISP and EXE. A
    ''' missing file leaves the field defaults, where DpUse is "False". Any read error sets DpUse to
    ''' "FALSE" and empties the other two. Both of these disable the DP entry, because
    ''' makeChainComboBox compares DpUse with "TRUE" case-sensitively.
    ''' </summary>
    Private Sub readDpXml(ByVal xmlPath As String)
        Try
            Dim DpDs As New DataSet
            Dim path As String

            path = xmlPath

            If System.IO.File.Exists(path) = False Then
                Return
            End If

            DpDs.ReadXml(path)

            DpUse = DpDs.Tables(0).Rows(0).Item("USE")
            DpDisp = DpDs.Tables(0).Rows(0).Item("DISP")
            DpExe = DpDs.Tables(0).Rows(0).Item("EXE")

        Catch ex As Exception

            DpUse = "FALSE"
            DpDisp = String.Empty
            DpExe = String.Empty
        End Try
    End Sub
    '  ''' <summary>
    '  ''' システム名の設定を行います
    '  ''' </summary>
    '  ''' <param name="e">画面イベント</param>
    '  ''' <remarks>
    '  ''' Create 20180709
    '  ''' System.IO.Pathをクラスで利用するようにchangeする対応
    '  ''' </remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        Try
            MyBase.OnLoad(e)
            NewSystem = Nothing
            NewSystem = New IT2DLLctl.clsIT2SystemStart

            Dim NewSystemXml As New clsIT2SystemXml
            ' myPath must be set before anything below runs. Every settings, backup, DP and
            ' error-file path is resolved as myPath\..\conf or myPath\..\bin2.
            myPath = NewSystem.getMyPath

            NewSystemXml.initReadXml(Path.Combine(Me.myPath, "..\conf\IT2System.xml"))

            Me.Text = NewSystemXml.getAppName & "  version " & NewSystemXml.getVersion
            Me.lblChain.Text = NewSystemXml.getLableChain
            Me.lblVender.Text = NewSystemXml.getLableUser
            Me.lblVersion.Text = NewSystemXml.getVersion
            Me.lblCopyRight.Text = NewSystemXml.getCopyRight

            'サポートユーザサイトURL取得
            If NewSystemXml.getSupportUrl <> String.Empty Then
                Me.strSupportSiteURL = NewSystemXml.getSupportUrl
            End If

            'バージョンアップURL取得
            If NewSystemXml.getVerupUrl <> String.Empty Then
                Me.strVersionUpURL = NewSystemXml.getVerupUrl
            End If

            'お知らせURL取得
            If NewSystemXml.getInfoUrl <> String.Empty Then
                Me.strInfoURL = NewSystemXml.getInfoUrl
            End If

            ' Must come before makeChainComboBox, which appends DpDisp as the last combo item only
            ' when readDpXml has set DpUse to "TRUE".
            readDpXml(Path.Combine(Me.myPath, "..\conf\IT2DpSystem.xml"))
            LPsubMenueHide()        '添付

            makeChainComboBox()
            ' Opens the history database that setProcHistory writes to; OnClosing closes it. In
            ' this file, level 0 goes with information entries and level 9 with warnings.
            NewSystem.info.setHistoryDBOpen()
            NewSystem.info.setProcHistory("システム：情報", "システム起動", 0)

            '異常終了警告の場合、警告ログを記録しておく
            If blnLastProcNGFlg = True Then
                NewSystem.info.setProcHistory("システム：警告", "前回終了時に異常終了警告", 9)
            End If

            '強制終了警告の場合、メッセージログを記録しておく
            If Me.strLastProcNGMsg <> String.Empty Then
                NewSystem.info.setProcHistory("強制終了メッセージ：警告", Me.strLastProcNGMsg, 9)
            End If

            '強制起動警告の場合、警告ログを記録しておく
            If Me.blnProcCheckErrMsg = True Then
                NewSystem.info.setProcHistory("強制起動メッセージ：警告", "プロセスパフォーマンスカウンタエラーを無視して強制起動しました", 9)
            End If

            ' With the parameterless constructor, objStartDisp is Nothing. The empty Catch
            ' swallows the resulting exception so loading continues.
            Try
                Me.objStartDisp.Visible = False
            Catch ex As Exception
            End Try

            Me.Refresh()
            Me.Activate()

            'チェーンコードの指定がある場合、一致する連携を選択しておく
            If Me.strStartChainCode <> String.Empty Then
                ' Setting SelectedIndex raises cboChain_SelectedIndexChanged. Preselecting
                ' therefore runs the full selection path, including license dialogs or a hand-off
                ' to another process. The match uses the text before the first ":", so item
                ' "1234:Shop" matches start code "1234".
                For intCount As Integer = 0 To cboChain.Items.Count - 1
                    If CType(cboChain.Items(intCount), String).Split(CChar(Me.c_strSep))(0) = Me.strStartChainCode Then
                        cboChain.SelectedIndex = intCount
                        Exit For
                    End If
                Next intCount

                ' With no match, SelectedIndex stays at -1 after the Items.Clear in
                ' makeChainComboBox, and this falls back to the first item.
                If cboChain.SelectedIndex <= 0 Then
                    cboChain.SelectedIndex = 0
                End If
            Else

                ' With no start code, the first item among positions 1 and 2 that contains ":" is
                ' chosen, otherwise position 0. For example, with items "◇◇◇", "◆◆◆", "1234:Shop",
                ' item 1 has no ":" but item 2 does, so index 2 is selected. With an empty list,
                ' setting index 0 throws, and the outer Catch reports a start-up failure.
                If cboChain.Items.Count > 2 Then
                    If CType(cboChain.Items(1), String).IndexOf(Me.c_strSep) >= 0 Then
                        cboChain.SelectedIndex = 1
                    ElseIf CType(cboChain.Items(2), String).IndexOf(Me.c_strSep) >= 0 Then
                        cboChain.SelectedIndex = 2
                    Else
                        cboChain.SelectedIndex = 0
                    End If

                Else
                    cboChain.SelectedIndex = 0
                End If

            End If

            ' CheckError returns False with a message when error files exist, and the message
            ' stays on lblError. It rethrows read failures, which land in the outer Catch.
            Dim strErrMsg As String = String.Empty
            If Not CheckError(strErrMsg) Then
                lblError.Visible = True
                lblError.Text = strErrMsg
            Else
                lblError.Visible = False
            End If

            'イテラン稼働時のバージョンチェック
            strErrMsg = String.Empty
            ' CheckVerDiff returns False whenever verDiff.xml exists. The warning is a message
            ' box, not a label, so it blocks until dismissed.
            If Not CheckVerDiff(strErrMsg) Then
                MsgBox(strErrMsg, MsgBoxStyle.Exclamation, "iTERANバージョン差異による警告")
            End If

            '管理者権限なし実行チェック
            If ChecknoAdmin() Then  '管理者権限なし実行 該当
                Me.lblnoAdmin.Visible = True
            Else
                Me.lblnoAdmin.Visible = False
            End If


        Catch ex As Exception
            ' A failure anywhere above stops the remaining steps, but the form still opens, with
            ' whatever state was reached.
            MsgBox("起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds cboChain from NewSystem.getChainList and appends DpDisp last when DpUse is "TRUE".
    ''' It returns False after showing a message if anything throws.
    ''' </summary>
    Private Function makeChainComboBox() As Boolean
        makeChainComboBox = False
        Try
            cboChain.Items.Clear()
            ' The cast needs getChainList to return an array whose Clone converts to Object(). The
            ' items are later cast back to String.
            Dim strAry As Object() = CType(Me.NewSystem.getChainList.Clone, Object())
            cboChain.Items.AddRange(CType(strAry.Clone, Object()))

            If Me.DpUse = "TRUE" Then
                cboChain.Items.Add(Me.DpDisp)
            End If

            makeChainComboBox = True
        Catch ex As Exception
            MsgBox("画面作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
            Return False
        End Try
    End Function
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        Dim autoBack As Boolean = False     '自動バックアップフラグ

        ' The No answer sets e.Cancel, and MyBase.OnClosing still runs with it. The Yes branch
        ' does the shutdown work before the base call.
        If blnEndMsgFlg Then
            If MsgBox("終了します。宜しいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, ProgramName) = MsgBoxResult.No Then
                e.Cancel = True
            Else
                ' readButXml returns 1 for backup without asking, 2 to ask the user, and 0 on a
                ' missing file or read error. Any other value matches no Case, and no backup runs.
                Select Case Me.readButXml   '自動バックアップ機能利用可否確認
                    Case 1      'バックアップ機能 有効
                        autoBack = True
                    Case 2      'バックアップ機能 確認
                        If MsgBox("バックアップを行いますか？", MsgBoxStyle.YesNo, "自動バックアップ確認") = MsgBoxResult.Yes Then
                            autoBack = True
                        End If
                    Case 0      'バックアップ機能 無効
                End Select

                If autoBack Then
                    Try
                        Me.NewSystem.info.setProcHistory("自動バックアップ", "自動バックアップ開始", 0)
                        Dim objStartPro As System.Diagnostics.Process
                        ' WaitForExit blocks this form's thread until the backup tool exits, so
                        ' the data deletion and history close below run only afterwards. Any start
                        ' or wait failure is reported, logged at level 9 and does not stop the
                        ' shutdown.
                        objStartPro = System.Diagnostics.Process.Start(Path.Combine(myPath, "..\bin2\BackupTool.exe"))
                        objStartPro.WaitForExit()

                        Me.NewSystem.info.setProcHistory("自動バックアップ", "自動バックアップ完了", 0)
                    Catch ex As Exception
                        MsgBox("バックアップ処理に失敗しました", MsgBoxStyle.Exclamation, "自動バックアップ")
                        Try
                            Me.NewSystem.info.setProcHistory("自動バックアップ", "バックアップ処理に失敗しました", 9)
                        Catch ex2 As Exception
                        End Try
                    End Try
                End If

                'データ保管機能処理（BMl対応のみ）
                AutoDataDelete()

                ' Errors while logging or closing the history database are swallowed so the form
                ' can still close.
                Try
                    '画面クローズ
                    Me.NewSystem.info.setProcHistory("システム：情報", "ＢＭＳ対応システム終了", 0)
                    Me.NewSystem.info.setHistoryDBClose()
                Catch ex As Exception
                End Try

            End If

            '利用DBのクローズが遅延＆アクセスエラーになる場合があるので
            '処理前に移動
            MyBase.OnClosing(e)

        End If
    End Sub

    ''' <summary>
    ''' Hands control to another process and closes this form: hide menu and form, show a wait
    ''' screen, start process 1 with the chain code, end the wait screen, optionally activate it,
    ''' then close. blnEndMsgFlg is cleared before Close so OnClosing skips the prompt, backup and
    ''' data deletion. Exceptions are rethrown to the caller.
    ''' </summary>
    Private Sub ChangeSystem(Optional ByVal selectChainCode As String = "")
        Try
            Me.LPsubMenueHide()

            Dim objProcessCtl As New IT2ProcessCtl.clsProcessCtl

            '表示画面を閉じる
            Me.Hide()

            Me.blnEndMsgFlg = False
            ' The old-system title branch passes the literal "TITLE" here instead of a real chain
            ' code.
            Me.strStartChainCode = selectChainCode
            objProcessCtl.WaitScreenStart()


            objProcessCtl.StartProcess(1, Me.strStartChainCode)
            objProcessCtl.WaitScreenEnd()

            ' The started process is brought forward only when the forced-start flag was not set
            ' at launch.
            If Me.blnProcCheckErrMsg = False Then
                objProcessCtl.setProcessActive(objProcessCtl.getProcessNo2Name(1))
            End If

            Me.Close()
            ' Runs after Close, using the same IT2ProcessCtl object that started the other
            ' process.
            objProcessCtl.quateRenEndProc(2)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Like ChangeSystem, but it starts DpExe from the parent of myPath. A launch failure only
    ''' shows a message naming DpDisp, and the form still closes.
    ''' </summary>
    Private Sub ChangeSystemDp()
        Try
            Me.LPsubMenueHide()

            Dim objProcessCtl As New IT2ProcessCtl.clsProcessCtl

            '表示画面を閉じる
            Me.Hide()

            Me.blnEndMsgFlg = False

            objProcessCtl.WaitScreenStart()

            Try
                System.Diagnostics.Process.Start(Path.Combine(Me.myPath, "..\" & Me.DpExe))
            Catch ex As Exception
                MsgBox(Me.DpDisp & "起動に失敗しました", MsgBoxStyle.Exclamation, "システム起動")
            End Try
            objProcessCtl.WaitScreenEnd()

            Me.Close()
            objProcessCtl.quateRenEndProc(2)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches on the selected text: an exact match with DpDisp comes first, then the three
    ''' markers, then ordinary "code:name" entries. A negative index or blank text only hides the
    ''' menu.
    ''' </summary>
    Private Sub cboChain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChain.SelectedIndexChanged

        Dim colTrialInfo As New Collection
        Dim strTemp As String, strChain As String, strChainName As String

        Dim booAns As Boolean = True

        ' Hidden up front; only a successful ordinary selection shows it again, through
        ' AutoDataDeleteShow.
        lblAutoDataDeleteShow.Visible = False

        If cboChain.SelectedIndex < 0 Or Trim(cboChain.Text) = String.Empty Then
            Me.LPsubMenueHide()
            Exit Sub
        End If


        '旧システム選択時及び特殊コンボ選択時処理分岐20090713MOD
        If cboChain.Text = Me.DpDisp Then
            Me.ChangeSystemDp()

        ElseIf cboChain.Text.IndexOf(c_NEW_SYSTEM_COMBO_TITLE) >= 0 Then
            'ＮＥＷ_ＳＹＳＴＥＭタイトル選択時何もしない
            Me.LPsubMenueHide()

        ElseIf cboChain.Text.IndexOf(c_OLD_SYSTEM_COMBO_TITLE) >= 0 Then
            '旧システムタイトル選択時はダミー値を指定
            Me.ChangeSystem("TITLE")

        ElseIf cboChain.Text.IndexOf(c_OLD_SYSTEM_KEY_WORD) >= 0 Then
            ' The chain code is the text before the first ":"; an item without ":" makes Substring
            ' throw.
            Me.ChangeSystem(cboChain.Text.Substring(0, cboChain.Text.IndexOf(":")))

        Else
            '旧システム以外OR特殊コンボ以外の場合
            strTemp = CStr(cboChain.Text)
            ' Example: "1234:Shop:X" gives strChain "1234" and strChainName "Shop". Anything after
            ' a second ":" is ignored. Once this line succeeds, the split always has at least two
            ' parts.
            strChain = strTemp.Substring(0, strTemp.IndexOf(":"))

            If strTemp.Split(CChar(c_strSep)).Length >= 2 Then
                strChainName = strTemp.Split(CChar(c_strSep))(1)
            End If


            Dim dblTrialDate As Date

            ' booAns True means trial use. That happens when the BMS license check fails, in which
            ' case the chain license is not checked at all, or when the chain license check fails.
            ' Only when both pass is the chain used as licensed.
            Try
                'ライセンスチェック
                If Me.CheckLicenseBms = False Then
                    booAns = True
                Else
                    If Me.CheckLicenseChain(strChain, strChainName) = False Then
                        booAns = True
                    Else
                        booAns = False
                    End If
                End If

                '試用版が許容されるのかチェック
                If booAns = True Then
                    '試用期間かチェック
                    If Me.License.checkChainTrialLimit(strChain, dblTrialDate) = False Then

                        '不許可の場合、試用期間超過する旨メッセージを表示する
                        MsgBox("試用版期限 " & Format(dblTrialDate, "yyyy年MM月dd日") & " を超過したため、ご利用いただくことは出来ません。", MsgBoxStyle.Critical, [Text])

                        '選択を外す
                        Me.LPsubMenueHide()     '追加20090716

                        Exit Sub
                    Else
                        MsgBox("【試用版】です。" & vbCrLf & vbCrLf & "試用版期限 " & Format(dblTrialDate, "yyyy年MM月dd日") & " までご利用いただけます", MsgBoxStyle.Information, [Text])
                    End If
                End If

            Catch ex As Exception
                ' Any exception from the license checks, including ones rethrown by
                ' CheckLicenseBms or CheckLicenseChain, hides the menu and abandons the selection.
                MsgBox("ライセンス確認処理に失敗しました" & vbCrLf & ex.Message, MsgBoxStyle.Critical, ProgramName)
                Me.LPsubMenueHide()
                Exit Sub
            End Try

            '試用版表示
            If booAns = True Then
                lblTrial.Visible = True
            Else
                lblTrial.Visible = False
            End If

            ' Points NewSystem at the selected chain and loads users and menu buttons. The toolbar
            ' and label changes below depend on NewSystem.info describing that chain.
            startNewSystem()

            Me.ToolBarMaster.Visible = True
            Me.ToolBarWiz.Visible = True

            If cboVender.Items.Count > 0 Then
                ' Setting index 0 raises cboVender_SelectedIndexChanged, which passes that user's
                ' code to NewSystem.setUserName.
                cboVender.SelectedIndex = 0
            End If

            If Me.NewSystem.info.CHAIN_BMS_SYSTEM = 7 Then
                ToolBarButton5.Text = "閉じる(F12)"

            Else
                ToolBarButton5.Text = "閉じる"
            End If

            ' ToolBarWiz was just made visible above; for any CHAIN_BMS_SYSTEM other than 7 it is
            ' disabled and hidden again here.
            If Me.NewSystem.info.CHAIN_BMS_SYSTEM = 7 Then
                ToolBarWiz.Enabled = True
                ToolBarWiz.Visible = True
            Else
                ToolBarWiz.Enabled = False
                ToolBarWiz.Visible = False
            End If

            '2016/02/16 追加
            '自動データ削除チェーンの表示
            AutoDataDeleteShow()

            '「6G対応」文言の表示
            Label6GShow()

            System.Windows.Forms.Cursor.Show()
        End If

    End Sub

    ''' <summary>
    ''' Returns True if the BMS license passes, either at once or after the modal input dialog. It
    ''' returns False only if the recheck still fails, and rethrows any error.
    ''' </summary>
    Private Function CheckLicenseBms() As Boolean
        Try
            'BMS利用ライセンスチェック
            If Me.License.BmsLicenseCheck = False Then
                Dim objFrmBmsLicenseInput As New PriroTia.frmBmsLicenseInput

                objFrmBmsLicenseInput.ShowDialog()
                objFrmBmsLicenseInput.Dispose()

                'ライセンス再チェック
                If Me.License.BmsLicenseCheck = False Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same check-dialog-recheck flow as CheckLicenseBms, but for one chain code. The name is
    ''' passed only to the input dialog.
    ''' </summary>
    Private Function CheckLicenseChain(ByVal strChainCode As String, ByVal strChainName As String) As Boolean
        Try
            'チェーンライセンスチェック
            If Me.License.ChainLicenseCheck(strChainCode) = False Then

                Dim objFrmChainLicenseInput As New PriroTia.frmChainLicenseInput(strChainCode, strChainName)

                objFrmChainLicenseInput.ShowDialog()
                objFrmChainLicenseInput.Dispose()

                'ライセンス再チェック
                If Me.License.ChainLicenseCheck(strChainCode) = False Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '  ''' <summary>
    '  '''システム起動管理クラス生成
    '  ''' </summary>
    '  ''' <remarks>
    '  ''' Create 20180709
    '  ''' System.IO.Pathをクラスで利用するようにchangeする対応
    '  ''' </remarks>
    Private Function startNewSystem() As Boolean

        ' Sets the chain from the combo text before the first ":", logs the start, refills
        ' cboVender from NewSystem.getUserList and passes Button1 to Button15 to getMenuButtonObj.
        ' Failures are reported, not rethrown.
        Try
            Me.NewSystem.setChainCode(Me.cboChain.Text.Split(CChar(Me.c_strSep))(0))
            NewSystem.info.setProcHistory("システム：情報", "ＢＭＳ対応システム起動", 0)

            cboVender.Items.Clear()
            Dim strAry As Object()
            strAry = CType(Me.NewSystem.getUserList.Clone, Object())
            cboVender.Items.AddRange(CType(strAry.Clone, Object()))

            Me.NewSystem.getMenuButtonObj(Button1)
            Me.NewSystem.getMenuButtonObj(Button2)
            Me.NewSystem.getMenuButtonObj(Button3)
            Me.NewSystem.getMenuButtonObj(Button4)
            Me.NewSystem.getMenuButtonObj(Button5)
            Me.NewSystem.getMenuButtonObj(Button6)
            Me.NewSystem.getMenuButtonObj(Button7)
            Me.NewSystem.getMenuButtonObj(Button8)
            Me.NewSystem.getMenuButtonObj(Button9)
            Me.NewSystem.getMenuButtonObj(Button10)
            '管理コード=04
            Me.NewSystem.getMenuButtonObj(Button11)
            Me.NewSystem.getMenuButtonObj(Button12)
            Me.NewSystem.getMenuButtonObj(Button13)
            Me.NewSystem.getMenuButtonObj(Button14)
            Me.NewSystem.getMenuButtonObj(Button15)

        Catch ex As Exception
            MsgBox("メニュー画面作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, ProgramName)
        End Try
    End Function

    Private Sub cboVender_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVender.SelectedIndexChanged
        Try
            ' Only the code before the first ":" is passed; an empty combo text gives "".
            NewSystem.setUserName(cboVender.Text.Split(CChar(Me.c_strSep))(0))
        Catch ex As Exception
            MsgBox("画面処理にて予期せぬエラーが発生しました。" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, ProgramName)
        End Try
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBarMaster.ButtonClick
        Try
            If cboChain.Text = "" Then
                MsgBox(lblChain.Text & "が選択されていません", MsgBoxStyle.Information, ProgramName)
                Exit Sub
            End If

            ' CHAIN_MODE 3 opens extra menu 53 and every other mode opens 52. After either, the
            ' user list is reloaded and the user selection is cleared, so a user must be picked
            ' again.
            Select Case Me.NewSystem.info.CHAIN_MODE
                '倉庫一括納品時対応追加？20140914 会員モード追加20081117 流通モード追加20081204
                Case 3
                    '会員モード会社選択時は、利用会社登録を行わない
                    Me.NewSystem.extraMenuStart(53)
                Case Else
                    '利用会社登録
                    Me.NewSystem.extraMenuStart(52)
            End Select

            'コンボボックス利用会社を再作成
            cboVender.Items.Clear()
            Dim strAry As Object()
            strAry = CType(Me.NewSystem.getUserList.Clone, Object())
            cboVender.Items.AddRange(CType(strAry.Clone, Object()))
            cboVender.SelectedIndex = -1
            Me.NewSystem.setUserName("")

        Catch ex As Exception
            MsgBox("利用会社登録処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
        End Try
    End Sub

    Private Sub ToolBar1_ButtonClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Try
            ' The action depends on the clicked button's position: 0 to 2 open the support, info
            ' and version-up URLs with the system default handler, 3 and 4 open extra menus 93 and
            ' 92. Other positions do nothing.
            Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                Case 0
                    System.Diagnostics.Process.Start(Me.strSupportSiteURL)
                Case 1
                    System.Diagnostics.Process.Start(Me.strInfoURL)
                Case 2
                    System.Diagnostics.Process.Start(Me.strVersionUpURL)
                Case 3 'システム
                    Me.NewSystem.extraMenuStart(93)
                Case 4  '履歴照会
                    Me.NewSystem.extraMenuStart(92)
            End Select
        Catch ex As Exception
            MsgBox("ツールボタン処理にて予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, ProgramName)
        End Try
    End Sub

    Private Sub cmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' ClickFlg blocks a second menu start while one is still running. It is reset both on
            ' normal completion and in the Catch, so one failure does not lock the buttons.
            If Me.ClickFlg = True Then
                Exit Sub
            End If
            Me.ClickFlg = True

            '画面遷移
            NewSystem.menuStart(CType(sender, Button).Name)

            '強制終了ボタンクリック時の判定
            If Me.NewSystem.info.FORCED_END_FLG = True Then
                '画面閉じるメッセージ利用無しで閉じる
                Me.blnEndMsgFlg = False
                ' Clearing blnEndMsgFlg first makes OnClosing skip the prompt, backup and data
                ' deletion. Execution then continues into the error check below.
                Me.Close()
            End If

            Dim strErrMsg As String = String.Empty
            ' Rechecked after every menu, since a menu may leave new .err files in the conf
            ' folder.
            If Not CheckError(strErrMsg) Then
                lblError.Visible = True
                lblError.Text = strErrMsg
            Else
                lblError.Visible = False
            End If
            AutoDataDeleteShow()
            Me.ClickFlg = False

        Catch ex As Exception
            Me.ClickFlg = False
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the menu area. It hides toolbars and lbl6G, empties the user list and hides direct
    ''' children of ctlPanelMenu whose runtime type is exactly Button. A class derived from Button,
    ''' or a button nested inside another container, is not matched.
    ''' </summary>
    Private Sub LPsubMenueHide()

        Dim ctl As Control
        Dim btn As Button


        Try
            ToolBarMaster.Visible = False
            ToolBarWiz.Visible = False

            '追加20090729表示クリア
            lbl6G.Visible = False

            cboVender.Items.Clear()

            btn = New Button
            For Each ctl In ctlPanelMenu.Controls
                If ctl.GetType Is btn.GetType Then
                    ctl.Visible = False
                End If
            Next

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same exact-type filter as LPsubMenueHide. It runs once per constructor, so each
    ''' matching button gets a single cmd_Click handler.
    ''' </summary>
    Private Sub LPsubNew()
        Dim ctl As Control
        Dim btn As Button

        btn = New Button
        For Each ctl In ctlPanelMenu.Controls
            If ctl.GetType Is btn.GetType Then
                AddHandler ctl.Click, AddressOf cmd_Click
            End If
        Next

    End Sub

    Private Sub ToolBarEnd_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBarEnd.ButtonClick
        ' Goes through OnClosing, so the confirmation and shutdown work apply unless blnEndMsgFlg
        ' was cleared.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the "Used" column of the first row of Backuptool.xml in the conf folder. A missing
    ''' file or any error returns 0, meaning no backup. For example, "2" becomes 2 through CInt.
    ''' </summary>
    Private Function readButXml() As Integer

        Try
            Dim DpDs As New DataSet
            Dim path As String

            path = System.IO.Path.Combine(Me.myPath, "..\conf\" & c_ButXml)

            If System.IO.File.Exists(path) = False Then
                Return 0
            End If

            DpDs.ReadXml(path)

            Return CInt(DpDs.Tables(0).Rows(0).Item("Used"))

        Catch ex As Exception
            Return 0
        End Try

    End Function
    '<Summary>
    '通常のMSGBOXを利用すると、プロセスパフォーマンスカウンタ停止処理と
    '競合してるのか、アプリケーションエラーが出ていたので処理移行り
    '</Summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is off while the key is handled and set back to True in Finally, even
            ' after an error. F12 closes through OnClosing. After an error the function returns
            ' False, so the key counts as unhandled.
            Me.KeyPreview = False
            Select Case keyData
                Case Keys.F12
                    Me.Close()
                    Return True
            End Select

            ' Only F12 has an action and is marked handled; every other key is passed to the
            ' base class.
            Return MyBase.ProcessCmdKey(msg, keyData)

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & _
                    ex.Message & vbCrLf & _
                    ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try


    End Function

    ''' <summary>
    ''' Opens extra menu 55, reloads the user list and reselects the item whose code equals
    ''' NewSystem.info.USER_CODE. If no item matches, nothing is selected after the Clear.
    ''' </summary>
    Private Sub ToolBarWiz_ButtonClick_2(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBarWiz.ButtonClick
        Try
            If cboChain.Text = "" Then
                MsgBox(lblChain.Text & "が選択されていません", MsgBoxStyle.Information, ProgramName)
                Exit Sub
            End If

            Me.NewSystem.extraMenuStart(55)
            'コンボボックス利用会社を再作成
            Dim strAry As Object()
            cboVender.Items.Clear()
            strAry = CType(Me.NewSystem.getUserList.Clone, Object())
            cboVender.Items.AddRange(CType(strAry.Clone, Object()))

            For intCount As Integer = 0 To cboVender.Items.Count - 1
                If CType(cboVender.Items(intCount), String).Split(CChar(Me.c_strSep))(0) = NewSystem.info.USER_CODE Then
                    cboVender.SelectedIndex = intCount
                    Exit For
                End If
            Next intCount

        Catch ex As Exception
            MsgBox("ウィザード処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, ProgramName)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to report. COMM_ERR.err takes priority and returns a
    ''' communication message at once. Otherwise every *.err file in conf adds one line: a display
    ''' name, six spaces and the file's last-write date as yyyy/MM/dd. A missing conf folder returns
    ''' True. Errors are rethrown.
    ''' </summary>
    Private Function CheckError(ByRef ErrMsg As String) As Boolean
        Try
            Dim confPath As String = System.IO.Path.Combine(Me.myPath, "..\conf")
            Dim confExt As String = ".err"
            Dim fileList As String = String.Empty
            Dim errList As New IT2EXHashTable
            Dim commerrFile As String = "COMM_ERR.err"

            ErrMsg = String.Empty
            ' The fixed table maps error-file names, without extension, to display names. Files
            ' with any other name use the first line of the file instead, read through
            ' getChainName.
            errList.Add("9999", "サンプルチェーンBMS1.1")

            'インターネット接続チェーン（チェーンコード："558"で始まるもの）一覧を設定
            errList.Add("5586000000001", "サンプル会員無店舗")
            errList.Add("5586000000002", "サンプル会員店舗")


            '重大なエラーファイル有無チェック(*.err)
            If System.IO.Directory.Exists(confPath) Then

                If System.IO.File.Exists(System.IO.Path.Combine(confPath, commerrFile)) Then
                    ErrMsg = "通信時にエラーが発生しました。" & vbCrLf
                    ErrMsg = ErrMsg & "受信できていないデータが残っている可能性がありますので、" & vbCrLf
                    ErrMsg = ErrMsg & "サポートデスクまでご連絡ください。"
                    Return False
                End If

                For Each errFile As String In System.IO.Directory.GetFiles(confPath, "*" & confExt)
                    If errList.ContainsKey(System.IO.Path.GetFileNameWithoutExtension(errFile)) Then
                        ' For example, a file 1234.err whose first line is "Shop" adds "Shop"
                        ' followed by six spaces and its last-write date.
                        fileList &= errList.Item(System.IO.Path.GetFileNameWithoutExtension(errFile)) & Space(6) & Format(System.IO.File.GetLastWriteTime(errFile), "yyyy/MM/dd") & vbCrLf

                    Else

                        fileList &= getChainName(errFile) & Space(6) & Format(System.IO.File.GetLastWriteTime(errFile), "yyyy/MM/dd") & vbCrLf
                    End If

                Next
            End If

            If Not fileList = String.Empty Then
                ErrMsg = "重大なエラーが発生しています。" & vbCrLf
                ErrMsg = ErrMsg & "このままの状態で、サポートデスクまでご連絡ください。" & vbCrLf
                ErrMsg = ErrMsg & "【エラー発生チェーン/日付】" & vbCrLf
                ErrMsg = ErrMsg & fileList
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw (ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first line of the file read as Shift-JIS; an empty file yields Nothing, which
    ''' joins into the message as an empty string. Errors are rethrown.
    ''' </summary>
    Private Function getChainName(ByVal strFilePath As String) As String

        Try

            Dim FS As New StreamReader(strFilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
            Dim strRtn As String = String.Empty
            strRtn = FS.ReadLine()
            FS.Close()

            Return strRtn

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs during closing. For each chain from getBMSChainList it opens
    ''' conf\&lt;chain&gt;\GN_SetupChain.xml and, when DATA_DEL_FLAG is "1", runs DataArrange for
    ''' that chain. An unreadable settings file or a False from DataArrange shows a message and
    ''' returns False, so later chains are skipped. Chains without the file are passed over. An
    ''' unexpected error is reported and logged at level 9, and the function returns False.
    ''' </summary>
    Private Function AutoDataDelete() As Boolean
        Try
            Dim arrChainList As New ArrayList
            Dim confPath As String = System.IO.Path.Combine(Me.myPath, "..\conf")
            Dim strGnSetupChainXml As String = "GN_SetupChain.xml"
            Dim strGnSetupChainXmlFilePath As String = String.Empty
            Dim intDataTerm As Integer = 0
            Dim blnFirstChk As Boolean = True
            Dim objClsGeneralXml As clsGeneralXml
            Dim objClsShareInfo As IT2ShareInfo.clsShareInfo
            Dim objFrmDBMaintenance As Object     'NorlaTix.frmDBMaintenance（bin2 の NorlaTix.dll）

            Dim objClsCheckPointXml As New ClsCheckPointXml(confPath)

            '対象のチェーン一覧を取得
            arrChainList = NewSystem.getBMSChainList()

            If arrChainList.Count = 0 Then
                '対象チェーン無しの場合
                Return True
            End If

            For Each chainCode As String In arrChainList

                strGnSetupChainXmlFilePath = System.IO.Path.Combine(System.IO.Path.Combine(confPath, chainCode), strGnSetupChainXml)

                If System.IO.File.Exists(strGnSetupChainXmlFilePath) Then

                    objClsGeneralXml = New clsGeneralXml(strGnSetupChainXmlFilePath)

                    If objClsGeneralXml.initWriteXml Then

                        '自動データ削除フラグが1（処理実施）の場合、自動データ削除処理実行
                        '自動データ削除フラグ取得
                        If objClsGeneralXml.getValue("AUTO_DATA_DEL", "DATA_DEL_FLAG") = "1" Then
                            objClsShareInfo = New IT2ShareInfo.clsShareInfo

                            'チェーンマスタ項目取得
                            Me.NewSystem.setChainCode(chainCode)
                            objClsShareInfo = Me.NewSystem.info

                            ' Loaded by name at run time; Type.GetType with throwOnError True
                            ' throws if the NorlaTix assembly or type cannot be found, and the
                            ' outer Catch handles it. The chain's info is passed as the
                            ' constructor argument.
                            objFrmDBMaintenance = Activator.CreateInstance(Type.GetType("NorlaTix.frmDBMaintenance, NorlaTix", True), objClsShareInfo)

                            '自動データ削除実行確認
                            'データ保有期間の項目値取得
                            If objClsGeneralXml.getValue("DATA_ARRANGE", "DATATERM") = String.Empty Then
                                ' An empty DATATERM is treated as 99, and 99 skips deletion for
                                ' that chain. A non-numeric value makes Integer.Parse throw into
                                ' the outer Catch.
                                intDataTerm = 99
                            Else
                                intDataTerm = Integer.Parse(objClsGeneralXml.getValue("DATA_ARRANGE", "DATATERM"))
                            End If

                            '画面側で明示的に実行データ保有期間：99が選択された場合、前回実行時に異常終了したチェックをされてしまい
                            '処理中OBJが更新されないことがあった為
                            If intDataTerm <> 99 Then
                                ' A checkpoint entry is written before DataArrange and deleted in
                                ' Finally whether it succeeds, fails or throws.
                                objClsCheckPointXml.writeXml("自動データ削除処理 チェーンコード：" & chainCode, "3000")
                                objClsShareInfo.setProcHistory("自動データ削除処理", "自動データ削除処理開始", 0)
                                System.Threading.Thread.Sleep(1000)

                                Try
                                    ' A late-bound call, so the member is resolved at run time.
                                    ' blnFirstChk is True only until the first chain completes
                                    ' successfully, and False for every later chain.
                                    If objFrmDBMaintenance.DataArrange(intDataTerm.ToString, False, True, blnFirstChk) = False Then
                                        MsgBox("自動データ削除処理中に重大なエラーが発生しました" & vbCrLf & _
                                               "このままの状態で、サポート窓口までご連絡をお願いします", MsgBoxStyle.Exclamation, Me.Text)

                                        objClsShareInfo.setProcHistory("自動データ削除処理", "自動データ削除処理実行中に重大なエラーが発生したため、処理を中断しました", 0)
                                        Return False
                                    Else
                                        objClsShareInfo.setProcHistory("自動データ削除処理", "自動データ削除処理完了", 0)
                                        blnFirstChk = False
                                    End If
                                Catch ex As Exception
                                    Throw ex
                                Finally
                                    objClsCheckPointXml.deleteXml()
                                End Try

                            End If
                        End If

                    Else
                        MsgBox("設定ファイルの読込に失敗しました。" & vbCrLf & _
                               "設定ファイルパス：" & strGnSetupChainXmlFilePath, MsgBoxStyle.Exclamation, Me.Text)

                        Me.NewSystem.info.setProcHistory("自動データ削除処理", "設定ファイル読込失敗 " & _
                                                       "設定ファイルパス：" & strGnSetupChainXmlFilePath, 0)


                        Return False
                    End If
                End If
            Next

            Return True

        Catch ex As Exception
            MsgBox("自動データ削除処理中に予期せぬエラーが発生しました。" & vbCrLf & _
                    ex.Message & vbCrLf & _
                    ex.StackTrace, MsgBoxStyle.Critical, Me.ProgramName)

            Try
                Me.NewSystem.info.setProcHistory("自動データ削除処理", "自動データ削除処理処理に失敗しました", 9)
            Catch ex2 As Exception
            End Try

        End Try

    End Function

#Region "旧システムから移行"
    ''' <summary>
    ''' The existence of verDiff.xml alone means a mismatch. The message shows BEFORE from that file
    ''' as the program version and VERSION from IT2System.xml as the displayed version; either is
    ''' empty if it cannot be read. Without the file, the function returns True. Errors are
    ''' rethrown.
    ''' </summary>
    Private Function CheckVerDiff(ByRef ErrMsg As String) As Boolean
        Try
            Dim confPath As String = System.IO.Path.Combine(Me.myPath, "..\conf")
            Dim strBuf As String = String.Empty
            Dim verDiffXml As String = "verDiff.xml"

            Dim verDiffPath As String = System.IO.Path.Combine(confPath, verDiffXml)
            Dim verDiffFlg As String = String.Empty
            Dim quateRenVer As String = String.Empty

            ErrMsg = String.Empty

            'バージョンチェックフラグファイル有無判定
            If System.IO.File.Exists(verDiffPath) Then
                '有りの場合の処理
                verDiffFlg = getVerDiffInfo(verDiffPath)
                quateRenVer = getiTERANVer()

                'イテラン稼働時のバージョンチェック
                ErrMsg = "表示バージョンとプログラムバージョンに差異があります。" & vbCrLf
                ErrMsg = ErrMsg & "このままご利用を続行すると予期せぬエラーが発生する可能性があります。" & vbCrLf
                ErrMsg = ErrMsg & "至急バージョンアップを行ってください。" & vbCrLf & vbCrLf
                ErrMsg = ErrMsg & "プログラムバージョン：[" & verDiffFlg & "]" & vbCrLf
                ErrMsg = ErrMsg & "現在の表示バージョン：[" & quateRenVer & "]"

                Return False
            Else
                '無い場合の処理
                Return True
            End If

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Returns BEFORE only when the file has exactly one table, with one row and a BEFORE column;
    ''' any other shape, or a read error, gives an empty string.
    ''' </summary>
    Private Function getVerDiffInfo(ByVal filePath As String) As String
        Try
            Dim rtnVersion As String = String.Empty
            Dim verDS As New DataSet

            verDS.ReadXml(filePath)

            '取得したバージョンチェックフラグファイルを基に比較結果を集計
            If verDS IsNot Nothing AndAlso verDS.Tables.Count = 1 AndAlso verDS.Tables(0).Rows.Count = 1 _
            AndAlso verDS.Tables(0).Columns.Contains("BEFORE") Then
                rtnVersion = verDS.Tables(0).Rows(0)("BEFORE")
            End If

            Return rtnVersion

        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Reads VERSION from the first row of the BASIC_INFO table in IT2System.xml. A missing file or
    ''' any error returns an empty string.
    ''' </summary>
    Private Function getiTERANVer() As String
        Try
            Dim confPath As String = Path.Combine(Path.Combine(Me.myPath, "..\conf"), FrmiTeran.SystemXml)
            Dim verDs As New DataSet
            Dim rtnVer As String = String.Empty

            If File.Exists(confPath) = False Then
                Return String.Empty
            End If

            verDs.ReadXml(confPath)

            rtnVer = verDs.Tables("BASIC_INFO").Rows(0).Item("VERSION")

            verDs.Dispose()

            Return rtnVer

        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

#End Region
    ''' <summary>
    ''' Only the existence of noAdmin.xml in the conf folder counts; its content is not read.
    ''' </summary>
    Private Function ChecknoAdmin() As Boolean

        Try
            Dim confPath As String = Path.Combine(Path.Combine(Me.myPath, "..\conf"), "noAdmin.xml")

            If System.IO.File.Exists(confPath) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("管理者権限なし利用チェックエラーが発生しました", MsgBoxStyle.Exclamation, "管理者権限なし利用チェックエラー")
            Return False
        End Try

    End Function
    Private Sub AutoDataDeleteShow()
        Try
            ' This local myPath shadows the field. Me.myPath is the install path, and the local
            ' holds its conf folder.
            Dim myPath As String = Path.Combine(Me.myPath, "..\conf")
            Dim DATA_DELETE_NAME As String = "GN_SetupChain.xml"
            Dim DATA_DELETE_PATH As String = String.Empty
            Dim DATA_TERM As Integer = 0

            Dim objClsGeneralXml As clsGeneralXml

            '追加20110115                    20110322s　開発アプリケーションに新規作成
            Dim strTemp As String = String.Empty, strChain As String = String.Empty

            ' Hidden first, so an early exit or a swallowed error leaves the label hidden.
            lblAutoDataDeleteShow.Visible = False

            If cboChain.SelectedIndex < 0 Or Trim(cboChain.Text) = String.Empty Then
                Exit Sub
            End If

            strTemp = CType(cboChain.Text, String)
            ' A selection without ":" makes Substring throw, and the empty Catch below hides that.
            strChain = strTemp.Substring(0, strTemp.IndexOf(":"))

            DATA_DELETE_PATH = Path.Combine(Path.Combine(myPath, strChain), DATA_DELETE_NAME)

            If File.Exists(DATA_DELETE_PATH) Then

                objClsGeneralXml = New clsGeneralXml(DATA_DELETE_PATH)

                If objClsGeneralXml.initWriteXml Then

                    '自動データ削除フラグが1（処理実施）の場合、自動データ削除処理実行
                    '自動データ削除フラグ取得
                    If objClsGeneralXml.getValue("AUTO_DATA_DEL", "DATA_DEL_FLAG") = "1" Then

                        'データ保有期間の項目値取得
                        If objClsGeneralXml.getValue("DATA_ARRANGE", "DATATERM") = String.Empty Then
                            DATA_TERM = 99
                        Else
                            ' Follows AutoDataDelete's rules for reading the file. An empty
                            ' DATATERM shows 99, although AutoDataDelete skips deletion at 99. For
                            ' example, "24" shows "データ保有期間：24ヶ月" on the second line.
                            DATA_TERM = Integer.Parse(objClsGeneralXml.getValue("DATA_ARRANGE", "DATATERM"))
                        End If

                        'ラベル表示
                        lblAutoDataDeleteShow.Visible = True
                        lblAutoDataDeleteShow.Text = "自動データ削除：利用する" + vbCrLf + "データ保有期間：" + DATA_TERM.ToString + "ヶ月"

                    End If

                End If

            End If


        Catch ex As Exception

        End Try

    End Sub

    '2016/02/16 追加            「6G対応」
    Private Sub Label6GShow()
        ' Shows lbl6G when conf\<chain>\6GComp.xml exists, or when the chain code equals one fixed
        ' code. Both conditions are checked independently.
        Try
            Dim myPath As String = Path.Combine(Me.myPath, "..\conf")
            Dim DATA_DELETE_NAME As String = "6GComp.xml"      '2016-04-11参照先変更
            Dim DATA_DELETE_PATH As String = String.Empty
            Dim strTemp As String = String.Empty, strChain As String = String.Empty


            lbl6G.Visible = False

            If cboChain.SelectedIndex < 0 Or Trim(cboChain.Text) = String.Empty Then
                Exit Sub
            End If

            strTemp = CType(cboChain.Text, String)
            strChain = strTemp.Substring(0, strTemp.IndexOf(":"))

            DATA_DELETE_PATH = Path.Combine(Path.Combine(myPath, strChain), DATA_DELETE_NAME)

            If File.Exists(DATA_DELETE_PATH) Then
                lbl6G.Visible = True
            End If
            ' CStr of the numeric literal gives its decimal digits, so this is a plain string
            ' comparison with the code cut from the combo text.
            If strChain = CStr(4902246000003) Then
                lbl6G.Visible = True
            End If

        Catch ex As Exception
            MsgBox("６Ｇ対応版であることを確認できませんでした。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "６Ｇ対応版確認エラー")
        End Try

    End Sub
    '<Summary>
    'チェーン起動情報
    '</Summary>
    Public strStartChainCode As String
    '<Summary>
    '異常終了検知情報
    '</Summary>
    Public blnLastProcNGFlg As Boolean = False
    '<Summary>
    '強制終了検知情報
    '</Summary>
    Public strLastProcNGMsg As String = String.Empty
    '<Summary>
    '強制起動OKフラグ
    '</Summary>
    Public blnProcCheckErrMsg As Boolean = False
    Private IE_PROGRAM As String = "Internet Explorer\IExplore.exe"
    '<Summary>
    'サポートURL
    '</Summary>
    Private strSupportSiteURL As String = "http://support.example/AE/index.jsp"
    '<Summary>
    'バージョンアップURL
    '</Summary>
    Private strVersionUpURL As String = "http://support.example/AE/verup/index.jsp"
    '<Summary>
    'お知らせURL
    '</Summary>
    Private strInfoURL As String = "http://support.example/AE/Info/index.jsp"
    '<Summary>
    'ボタンクリックフラグ
    '</Summary>
    Private ClickFlg As Boolean = False


    ''' <summary>
    ''' Stays Nothing when the parameterless constructor is used; OnLoad tolerates that.
    ''' </summary>
    Private objStartDisp As FrmStartDisp
    '<Summary>
    'DP起動フラグファイル読込用
    '</Summary>
    Private DpUse As String = "False"
    ''' <summary>
    ''' Both the display text of the DP combo entry and the name used in ChangeSystemDp's failure
    ''' message. The cboChain handler checks it before any marker.
    ''' </summary>
    Private DpDisp As String
    ''' <summary>
    ''' Relative to the parent of myPath; ChangeSystemDp combines the two.
    ''' </summary>
    Private DpExe As String
    Private Const Dpsystem As String = "IT2DpSystem.xml"
    ''' <summary>
    ''' Set in OnLoad from NewSystem.getMyPath. Every path in this form is built from its parent
    ''' folder.
    ''' </summary>
    Private myPath As String

    ''' <summary>
    ''' Read by readButXml from the conf folder to decide the backup mode at close.
    ''' </summary>
    Private Const c_ButXml As String = "Backuptool.xml"
    '<Summary>
    'BACK起動
    '</Summary>
    Private Const c_ButExe As String = "Backuptool.exe"

End Class
