' Backs a settings form with several independent save actions, each writing its own XML file
' through a clsGeneralXml instance built in OnLoad. OnLoad sets up the screen controls and loads
' the data-arrangement, item auto-registration and scheduler settings from file. It then fills the
' shipment and test-flag sections from values already held in Info. The exit toolbar saves the
' data-arrangement and scheduler section and closes only if that save succeeds, while the
' shipment, auto-registration and test-flag sections each have their own button. Radio and check
' box handlers keep dependent controls consistent, and a separate button runs a data arrangement
' on demand.
Option Explicit On
Imports WeldeVio.clsCommonXml
Imports WeldeVio.clsGeneralXml

Partial Public Class frmEnvironment
    Inherits System.Windows.Forms.Form

#Region "構成データ"

    '環境情報構造体
    Private Info As IT2ShareInfo.clsShareInfo

    '画面コントロールクラス
    Private scr As GarleDex.clsScreenCtl

    'XML内容保存用クラス
    Private gnrl As WeldeVio.clsGeneralXml

    '画面定義XMLID
    Private Const DISPLAY_ID As String = "DISP_FrmEnvDefinitMaintenance"
    '画面用ヘッダーXMLID
    Private Const GN_XMLID As String = "GN_EnvDefinitMaintenance"
    ''' <summary>
    ''' DataSaving writes this as the TIMING value, and ReadEnvironFile compares it after ToUpper,
    ''' so a stored "start" in any letter case still selects rdbStart.
    ''' </summary>
    Private Const c_START As String = "START"
    Private Const c_END As String = "END"
    '環境情報
    Private DISPLAY_NAME As String = "FrmEnvDefinitMaintenance"

    'XML内容保存用クラス
    Private gnrl_SHIP As WeldeVio.clsGeneralXml
    '画面用ヘッダーXMLID
    Private Const GN_XMLID_SHIP As String = "GN_SHIPMENT_PACKING"

    'XML内容保存用クラス
    Private gnrl_TestKbn As WeldeVio.clsGeneralXml

    '出荷機能定義ComboBoxのItem用定数
    Private Const c_ShipmentID As String = "SHIPMENT"       '出荷伝票
    ''' <summary>
    ''' Together with c_ShipmentID, these two IDs are the SHIPMENT_TYPE values written per user to
    ''' the shipment XML; btnSave_Shipment_Click pairs them with Info.USER_SHIPTYPE codes 0, 1 and 2
    ''' in that order.
    ''' </summary>
    Private Const c_NonPackingID As String = "NON_PACKING"  '出荷梱包あり（紐付け無し）
    Private Const c_PackingID As String = "PACKING"         '出荷梱包あり（紐付け有り）
    ''' <summary>
    ''' These four IDs are the PACKING_CREATE_CONDITION values; the save handler pairs c_DirectID,
    ''' c_FinalID, c_DaisharinID and c_NonUseID with Info.USER_SHIP_CONDITION codes 0, 1, 5 and 9,
    ''' the same codes setShipmentInfo reads back.
    ''' </summary>
    Private Const c_DirectID As String = "DIRECT"           '訂正後直接納品先納品日
    Private Const c_FinalID As String = "FINAL"             '最終納品先納品日
    Private Const c_NonUseID As String = "NONUSE"           '使用しない（出荷梱包作成条件）
    Private Const c_DaisharinID As String = "DAISHARIN"     '大車輪連携
    ''' <summary>
    ''' rdbCondition1 switches between these two captions: c_DirectNM under the first or second
    ''' shipment type, c_DaisharinNM under the third, where rdbCondition2 is also hidden.
    ''' </summary>
    Private Const c_DirectNM As String = "訂正後直接納品先納品日"  '訂正後直接納品先納品日
    Private Const c_DaisharinNM As String = "大車輪連携使用"       '大車輪連携
    ''' <summary>
    ''' Passed as the function name to the license input dialog in CheckLicenseDaisharin.
    ''' </summary>
    Private Const c_DaisharinFnc As String = "大車輪連携機能"      '大車輪連携機能

    'スケジューラ起動アプリ
    Private Const c_SelsaLia As String = "\SelsaLia.exe"
    'スケジューラのスタートアップ設定用(スタートアップフォルダにショートカットを設置)
    Private blnAutoSchedule As Boolean = False
    Private Const c_COPYPATH1 As String = "C:\Documents and Settings\"
    Private Const c_COPYPATH2 As String = "\スタート メニュー\プログラム\スタートアップ\"
    ''' <summary>
    ''' Shortcut file name, used as the target name in the user's Startup folder and as the source
    ''' file name under Info.DIR_WK; whether it exists in the Startup folder is what marks the
    ''' scheduler as auto-started.
    ''' </summary>
    Private Const c_SELSALIA_S As String = "SelsaLia.lnk"
#End Region

#Region "初期処理"
    ''' <summary>
    ''' Leaves Info unset; OnLoad and the handlers all read Info, so the form relies on being opened
    ''' through the constructor that takes it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Settings saved on this form are also written into Info's properties, such as
        ' USER_SHIPTYPE and TEST_FLG, so later code reading Info sees them without rereading the
        ' XML files.
        Info = prmInfo
    End Sub

    ''' <summary>
    ''' Order matters: scr must exist and initScreen must run before getMyTitle and
    ''' setSimpleObjectProperty, and gnrl must exist before ReadEnvironFile reads it. DISPLAY_NAME
    ''' is replaced by the window title and later serves as the message box caption. Any exception
    ''' is shown, logged with status 9, and the form is disposed.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            MyBase.OnLoad(e)

            '画面クラスのインスタンス生成
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            'xmlファイル操作クラスのインスタンス生成
            gnrl = New WeldeVio.clsGeneralXml(IO.Path.Combine(Info.DIR_CHAIN_XML, GN_XMLID & ".xml"))

            'XMLファイル操作クラスのインスタンス生成
            gnrl_SHIP = New WeldeVio.clsGeneralXml(IO.Path.Combine(Info.DIR_CHAIN_XML, GN_XMLID_SHIP & ".xml"))

            'XMLファイル操作クラスのインスタンス生成
            gnrl_TestKbn = New WeldeVio.clsGeneralXml(IO.Path.Combine(Info.DIR_CHAIN_XML, Info.c_GN_TEST_FLG_FILE))

            '画面コントロールの一括設定
            scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            'OEMコードによる切り替えを行う
            If Info.SYSTEM_OEM_FLG = 1 Then
                ' With OEM flag 1, the icon, background, two explanatory labels and the exit
                ' button image are replaced, the image coming from oemImageList.
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.Label3.Text = "Zallalix起動時、もしくは終了時にデータの整理を自動的に行います"
                Me.Label6.Text = "スケジューラにJOBが登録してある時間にZallalixが起動している場合、JOBは実行されませんのでご注意ください"
                Me.ctlToolBar_Exit.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            '画面タイトルの変更
            Me.Text = scr.getMyTitle()
            '環境情報の設定
            DISPLAY_NAME = Me.Text

            'ヘッダー情報の設定
            scr.setSimpleObjectProperty(Label1)
            scr.setSimpleObjectProperty(Label2)
            scr.setSimpleObjectProperty(Label3)
            scr.setSimpleObjectProperty(Label4)
            scr.setSimpleObjectProperty(Label5)
            scr.setSimpleObjectProperty(Label6)
            scr.setSimpleObjectProperty(Label7)

            '画面部分のコントロール設定
            scr.setSimpleObjectProperty(grpDataDel)
            scr.setSimpleObjectProperty(rdbAutoDelYes)
            scr.setSimpleObjectProperty(rdbAutoDelNo)
            scr.setSimpleObjectProperty(grpDelTiming)
            scr.setSimpleObjectProperty(rdbStart)
            scr.setSimpleObjectProperty(rdbEnd)
            scr.setSimpleObjectProperty(grpScheDefine)
            scr.setSimpleObjectProperty(rdbScheduleYes)
            scr.setSimpleObjectProperty(rdbScheduleNo)
            scr.setSimpleObjectProperty(grpShipmentType)
            scr.setSimpleObjectProperty(grpShipmentPackingCreateCondition)
            scr.setSimpleObjectProperty(rdbShipmentType1)
            scr.setSimpleObjectProperty(rdbShipmentType2)
            scr.setSimpleObjectProperty(rdbShipmentType3)
            scr.setSimpleObjectProperty(rdbCondition1)
            scr.setSimpleObjectProperty(rdbCondition2)
            scr.setSimpleObjectProperty(lblTestKbn)
            scr.setSimpleObjectProperty(rbTestKbn_1)
            scr.setSimpleObjectProperty(rbTestKbn_2)

            '設定済みテーブルの読込を行う
            '画面に反映

            If ReadEnvironFile() = False Then
                ' If reading the settings file fails, the form stays open but setShipmentInfo and
                ' setTestKbn are skipped, so those sections keep their designer state, and the
                ' start entry is not logged.
                Exit Sub
            End If

            '出荷機能定義画面項目設定
            Call setShipmentInfo()

            'テスト区分画面項目設定
            Call setTestKbn()


            ' The third argument is a status code: 0 for the normal entries in this form, 9 for
            ' the load failure.
            Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "画面開始", 0)
            Me.Refresh()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbNewLine & _
                ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "画面作成エラー", 9)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only logs the end of the screen; nothing here cancels the close.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "画面終了", 0)
    End Sub

    ''' <summary>
    ''' Disposes the form as soon as it has closed.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        Me.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Saves the data-arrangement and scheduler settings first and closes only when DataSaving
    ''' returns True, so a validation or write failure keeps the form open with the user's input
    ''' intact.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        '内容をXMLに書き込む
        If DataSaving() = False Then
            Exit Sub
        End If

        Me.Close()
    End Sub

    '***************************************************************
    '　処理概要：データの整理処理を行う
    '　引　数　：sender EventArgs
    '   処理説明：
    '　戻り値　：
    '***************************************************************
    Private Sub btnDataDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataDelete.Click
        ' Runs an immediate data arrangement with the current retention value. A value of 0 gets a
        ' separate prompt about deleting data received or created before today; otherwise the
        ' prompt states the number of months.
        Dim dr As DialogResult
        If NumSaving.Value.ToString = 0 Then
            dr = MsgBox("本日より以前に受信又は作成されたデータを削除しますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text)
        Else
            dr = MsgBox("保有期間 " & NumSaving.Value.ToString & " ヶ月でデータ整理を開始しますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text)
        End If
        ' Only No returns; Yes falls through to the arrangement.
        Select Case dr
            Case DialogResult.Yes
            Case DialogResult.No
                Exit Sub
        End Select

        ' The trimmed text goes to DataArrange as a string and into the history entry in brackets,
        ' e.g. "[3]" for three months.
        Dim month As String = NumSaving.Text.Trim

        Dim dbm As New frmDBMaintenance(Info)
        Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "データ整理実行 [" & month & "]", 0)
        ' A False result from DataArrange shows a critical message and logs the interruption; True
        ' shows and logs completion.
        If Not dbm.DataArrange(month, True, False, True) Then
            MsgBox("データ整理中に重大なエラーが発生しました" & vbNewLine & _
                    "このままの状態で、サポート窓口までご連絡をお願いします", MsgBoxStyle.Critical, DISPLAY_NAME)
            Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "データ整理実行中に重大なエラーが発生したため、処理を中断しました", 0)
        Else
            MsgBox("データ整理が完了しました", MsgBoxStyle.Information, Me.Text)

            Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "データ整理実行完了", 0)
        End If

        ' Returns the mouse cursor to the default once the run has finished.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Wired to Click rather than CheckedChanged, so setting Checked in code does not run it;
    ''' ReadEnvironFile therefore calls it directly. The timing group is enabled only while
    ''' automatic deletion is on.
    ''' </summary>
    Private Sub rdbAutoDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAutoDelYes.Click, rdbAutoDelNo.Click
        If rdbAutoDelYes.Checked Then
            grpDelTiming.Enabled = True
        Else
            grpDelTiming.Enabled = False
        End If
    End Sub

    'スケジューラの起動を行う
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchedule.Click
        ' Starts the scheduler executable from Info.DIR_BIN_NEW; a failure is shown under the tab
        ' caption and nothing else changes.
        Try
            ' c_SelsaLia starts with a backslash, so DIR_BIN_NEW is joined without a separator
            ' of its own.
            System.Diagnostics.Process.Start(Info.DIR_BIN_NEW & c_SelsaLia)
        Catch ex As Exception
            MsgBox("スケジューラの起動に失敗しました" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.TabPage3.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the per-user shipment settings after three guards in this order: no confirmed but
    ''' unsent shipment data, a packing condition chosen when a packing type is selected, and a
    ''' valid license when the third type is chosen. Each guard exits before the XML is touched.
    ''' </summary>
    Private Sub btnSave_Shipment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave_Shipment.Click
        Dim strType As String
        Dim strTiming As String
        Try
            '出荷確定済かつ出荷未送信データが存在する場合、定義変更を行わせない
            If checkShipmentFix() = False Then
                MsgBox("出荷確定済かつ出荷未送信データが存在する場合、出荷機能定義の変更を行うことはできません" & vbNewLine & vbNewLine & _
                        "出荷機能定義の変更を行うには、出荷確定済データの確定解除を行うか、全ての出荷確定済データの送信を行って下さい", MsgBoxStyle.Information, Me.TabPage3.Text)
                Exit Sub
            End If

            '「出荷梱包あり（紐付なし）」「出荷梱包あり（紐付あり」が選択されている場合、出荷梱包作成条件の選択を必須とする
            If (rdbShipmentType2.Checked = True Or rdbShipmentType3.Checked = True) And _
               (rdbCondition1.Checked = False And rdbCondition2.Checked = False) Then
                MsgBox("出荷梱包作成条件を指定して下さい", MsgBoxStyle.Information, Me.TabPage3.Text)
                Exit Sub
            End If

            '大車輪連携使用時:license.iniに大車輪記載のないかチェック
            If rdbShipmentType3.Checked = True Then
                ' If the license is still missing after the dialog, setShipmentInfo redraws the
                ' section from Info, which has not been changed yet at this point, so the screen
                ' returns to the last saved type.
                If CheckLicenseDaisharin() = False Then
                    MsgBox("ライセンス登録を行わない場合、大車輪連携機能をご利用になりません" & vbNewLine & _
                            "ご利用になる場合は、再度ライセンス登録画面から登録を行ってください", MsgBoxStyle.Exclamation, Me.TabPage3.Text)
                    Call setShipmentInfo()
                    Exit Sub
                End If
            End If


            ' Info.USER_SHIPTYPE and USER_SHIP_CONDITION are assigned before setEditValue and
            ' xmlFileMake report success, so when a write fails, Info already holds the new codes
            ' and the file does not.
            If gnrl_SHIP.initWriteXml() Then
                ' Example: with rdbShipmentType2 checked, SHIPMENT_TYPE becomes "NON_PACKING" and
                ' USER_SHIPTYPE becomes 1.
                If rdbShipmentType1.Checked Then
                    strType = c_ShipmentID
                    Info.USER_SHIPTYPE = 0
                ElseIf rdbShipmentType2.Checked Then
                    strType = c_NonPackingID
                    Info.USER_SHIPTYPE = 1
                ElseIf rdbShipmentType3.Checked Then
                    strType = c_PackingID
                    Info.USER_SHIPTYPE = 2
                End If
                If gnrl_SHIP.setEditValue(Info.USER_CODE, "SHIPMENT_TYPE", strType) = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.TabPage3.Text)
                    Exit Sub
                End If

                ' The condition mapping depends on the type. For the first or second type,
                ' rdbCondition1 means c_DirectID (code 0) and rdbCondition2 means c_FinalID (code
                ' 1). For the third type, rdbCondition1 carries the c_DaisharinNM caption and maps
                ' to c_DaisharinID (code 5). With nothing checked, as after selecting the first
                ' type, c_NonUseID and code 9 are saved.
                If rdbShipmentType3.Checked = False Then
                    If rdbCondition1.Checked Then
                        strTiming = c_DirectID
                        Info.USER_SHIP_CONDITION = 0
                    ElseIf rdbCondition2.Checked Then
                        strTiming = c_FinalID
                        Info.USER_SHIP_CONDITION = 1
                    Else
                        strTiming = c_NonUseID
                        Info.USER_SHIP_CONDITION = 9
                    End If
                Else
                    If rdbCondition1.Checked Then
                        strTiming = c_DaisharinID
                        Info.USER_SHIP_CONDITION = 5
                    Else
                        strTiming = c_NonUseID
                        Info.USER_SHIP_CONDITION = 9
                    End If
                End If

                If gnrl_SHIP.setEditValue(Info.USER_CODE, "PACKING_CREATE_CONDITION", strTiming) = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.TabPage3.Text)
                    Exit Sub
                End If

                ' xmlFileMake writes the file after both values are set, and the completion
                ' message appears only after it returns True.
                If gnrl_SHIP.xmlFileMake() = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.TabPage3.Text)
                    Exit Sub
                End If
            Else
                MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.TabPage3.Text)
                Exit Sub
            End If
            MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.TabPage3.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Same body as rdbShipmentType3_CheckedChanged. When the three types act as one radio group,
    ''' any switch involving the second type also flips the first or third, so these two handlers
    ''' cover every change. Selecting the first type disables and clears the condition group;
    ''' selecting the third relabels and checks rdbCondition1 and hides rdbCondition2.
    ''' </summary>
    Private Sub rdbShipmentType1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbShipmentType1.CheckedChanged
        If rdbShipmentType1.Checked Then
            grpShipmentPackingCreateCondition.Enabled = False
            rdbCondition1.Checked = False
            rdbCondition2.Checked = False
        Else
            grpShipmentPackingCreateCondition.Enabled = True

            If rdbShipmentType3.Checked Then
                rdbCondition1.Text = c_DaisharinNM
                rdbCondition2.Visible = False
                rdbCondition1.Checked = True
            Else
                rdbCondition1.Text = c_DirectNM
                rdbCondition2.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads both type buttons rather than the sender, so whichever of the two handlers fires, the
    ''' condition group ends in the state that matches the current selection.
    ''' </summary>
    Private Sub rdbShipmentType3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbShipmentType3.CheckedChanged
        If rdbShipmentType1.Checked Then
            grpShipmentPackingCreateCondition.Enabled = False
            rdbCondition1.Checked = False
            rdbCondition2.Checked = False
        Else
            grpShipmentPackingCreateCondition.Enabled = True

            If rdbShipmentType3.Checked Then
                rdbCondition1.Text = c_DaisharinNM
                rdbCondition2.Visible = False
                rdbCondition1.Checked = True
            Else
                rdbCondition1.Text = c_DirectNM
                rdbCondition2.Visible = True
            End If
        End If
    End Sub

    '自動登録設定を行う
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Saves the two item auto-registration flags to the general XML as "TRUE" or "FALSE"
        ' (Boolean ToString, then ToUpper); ReadEnvironFile reads them back with CBool, which
        ' accepts these strings.
        Try
            If gnrl.initWriteXml() Then
                '「新規商品のみ登録する」
                If gnrl.setEditValue("ITEM_AUTO_REC", "NEW", chkNew.Checked.ToString.ToUpper) = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Exit Sub
                End If
                '「既存商品情報の更新を行う」
                If gnrl.setEditValue("ITEM_AUTO_REC", "UP", chkUp.Checked.ToString.ToUpper) = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Exit Sub
                End If
                'XML書き込み
                If gnrl.xmlFileMake() = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Exit Sub
                End If
            Else
                MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Exit Sub
            End If
            MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
        End Try
    End Sub

    '新規商品チェックがOFFの場合、更新チェックをOFFにする
    Private Sub chkNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNew.CheckedChanged
        ' Unchecking chkNew also unchecks chkUp; chkUp's handler then sees False and does nothing,
        ' so the pair cannot loop. Together they keep UP on only while NEW is on.
        If sender.Checked = False Then
            chkUp.Checked = False
        End If
    End Sub

    '更新チェックがONの場合、新規商品チェックをONにする
    Private Sub chkUp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUp.CheckedChanged
        ' Checking chkUp forces chkNew on; chkNew's handler then sees True and leaves chkUp alone.
        If sender.Checked = True Then
            chkNew.Checked = True
        End If
    End Sub

#Region "テスト区分設定"
    ''' <summary>
    ''' Saves the per-user TEST_FLG, rbTestKbn_1 as "0" and rbTestKbn_2 as "1", the same values
    ''' setTestKbn reads from Info.TEST_FLG. Unlike the shipment save, Info is updated only after
    ''' xmlFileMake succeeds.
    ''' </summary>
    Private Sub btnSave_TestKbn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave_TestKbn.Click

        Dim strTestKbn As String

        Try
            ' Rejecting the case where neither option is checked means strTestKbn receives a value
            ' in the mapping below.
            If rbTestKbn_1.Checked = False And rbTestKbn_2.Checked = False Then

                MsgBox("テスト区分を指定して下さい", MsgBoxStyle.Information, Me.Text)
                Exit Sub

            End If


            If gnrl_TestKbn.initWriteXml() Then

                If rbTestKbn_1.Checked Then
                    strTestKbn = "0"
                ElseIf rbTestKbn_2.Checked Then
                    strTestKbn = "1"

                End If
                If gnrl_TestKbn.setEditValue(Info.USER_CODE, "TEST_FLG", strTestKbn) = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_TestKbn.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Exit Sub
                End If


                If gnrl_TestKbn.xmlFileMake() = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_TestKbn.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Exit Sub
                End If
                Info.TEST_FLG = strTestKbn
            Else
                MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_TestKbn.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Exit Sub
            End If
            MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)

        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
        End Try

    End Sub

#End Region

#Region "処理関数"
    ''' <summary>
    ''' Returns True when the license check passes, either at once or on a second check after the
    ''' license input dialog, shown modally, has closed. Exceptions are rethrown to the caller,
    ''' whose own Catch reports them.
    ''' </summary>
    Private Function CheckLicenseDaisharin() As Boolean
        Try
            Dim ck As New PriroTia.clsLicenseCheck
            Dim lict As New PriroTia.frmOptionLicenseInput(c_DaisharinFnc)

            If ck.DaisharinLicenseCheck() = False Then
                lict.ShowDialog()
                lict.Dispose()
                If ck.DaisharinLicenseCheck() = False Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    '***************************************************************
    '　処理概要：設定ファイルから情報の読込を行う
    '　引　数　：
    '   処理説明：
    '　戻り値　：
    '***************************************************************
    Private Function ReadEnvironFile() As Boolean
        ' Loads the general XML into gnrl and restores the data-arrangement, item
        ' auto-registration and scheduler controls. DataSaving later edits this same gnrl instance
        ' without calling initWriteXml, so this load is what prepares it for saving.
        Dim blnAutoDelete As Boolean
        Dim strTiming As String
        Try
            If gnrl.initWriteXml() Then
                Dim month As Integer
                ' An empty DATATERM keeps the value NumSaving already shows. A non-numeric value
                ' makes Integer.Parse throw, the Catch returns False, and OnLoad stops filling the
                ' form.
                If gnrl.getValue("DATA_ARRANGE", "DATATERM") = String.Empty Then
                    month = CInt(NumSaving.Text)
                Else
                    month = Integer.Parse(gnrl.getValue("DATA_ARRANGE", "DATATERM"))
                End If
                If gnrl.getValue("DATA_ARRANGE", "AUTODELETE") <> String.Empty Then
                    blnAutoDelete = CBool(gnrl.getValue("DATA_ARRANGE", "AUTODELETE"))
                End If
                ' strTiming stays Nothing when TIMING is empty; VB string comparison treats
                ' Nothing as equal to String.Empty, so the check further down selects rdbEnd.
                If gnrl.getValue("DATA_ARRANGE", "TIMING") <> String.Empty Then
                    strTiming = gnrl.getValue("DATA_ARRANGE", "TIMING")
                End If
                '自動登録設定を行う
                getSchedulerStartUp()
                If gnrl.getValue("ITEM_AUTO_REC", "NEW") <> String.Empty Then
                    chkNew.Checked = CBool(gnrl.getValue("ITEM_AUTO_REC", "NEW"))
                End If
                If gnrl.getValue("ITEM_AUTO_REC", "UP") <> String.Empty Then
                    chkUp.Checked = CBool(gnrl.getValue("ITEM_AUTO_REC", "UP"))
                End If

                NumSaving.Text = CStr(month)

                If blnAutoDelete Then
                    rdbAutoDelYes.Checked = True
                Else
                    rdbAutoDelNo.Checked = True
                End If
                ' Any TIMING other than START, including END, an unknown value or an empty one,
                ' selects rdbEnd. For example, "start" becomes "START" after ToUpper and selects
                ' rdbStart.
                If strTiming <> String.Empty Then
                    If strTiming.ToUpper = c_START Then
                        rdbStart.Checked = True
                    ElseIf strTiming.ToUpper = c_END Then
                        rdbEnd.Checked = True
                    Else
                        rdbEnd.Checked = True
                    End If
                Else
                    rdbEnd.Checked = True
                End If
                ' blnAutoSchedule was just set by getSchedulerStartUp above; if that call failed,
                ' the field keeps its previous value, False on first load.
                If blnAutoSchedule Then
                    rdbScheduleYes.Checked = True
                Else
                    rdbScheduleNo.Checked = True
                End If

                ' Called directly because setting Checked in code does not raise Click; this
                ' brings grpDelTiming's Enabled state in line with the loaded auto-delete setting.
                rdbAutoDel_CheckedChanged(New Object, New EventArgs)
            Else
                MsgBox("設定ﾌｧｲﾙの読込に失敗しました。", MsgBoxStyle.Critical, DISPLAY_NAME)
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox("設定ﾌｧｲﾙの読込時にエラーが発生しました" & vbNewLine & _
                    ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return False
        End Try
    End Function

    '***************************************************************
    '　処理概要：設定内容をXMLに保存する
    '　引　数　：
    '   処理説明：-
    '　戻り値　：
    '***************************************************************
    Private Function DataSaving() As Boolean
        Try
            ' Checks the retention months in this order: not empty, numeric, at most two
            ' characters, not above 12, not below 0. Traces: "5" passes; "13" fails the 12 check;
            ' "123" fails the length check before CInt runs; "-1" has two characters and fails
            ' only the last check; "-10" fails the length check, which shows the 12-month message.
            If NumSaving.Text <> String.Empty Then
                If Not IsNumeric(NumSaving.Text.Trim) Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & _
                            "保有期間には数値を入力して下さい", MsgBoxStyle.Information, DISPLAY_NAME)
                    NumSaving.Focus()
                    Return False
                End If
                If NumSaving.Text.Trim.Length > 2 Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & _
                            "保有期間には12ヶ月以下の値を入力して下さい", MsgBoxStyle.Information, DISPLAY_NAME)
                    NumSaving.Focus()
                    Return False
                End If
                If CInt(NumSaving.Text.Trim) > 12 Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & _
                            "保有期間には12ヶ月以下の値を入力して下さい", MsgBoxStyle.Information, DISPLAY_NAME)
                    NumSaving.Focus()
                    Return False
                End If
                If CInt(NumSaving.Text.Trim) < 0 Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & _
                                "保有期間には0以上の値を入力して下さい", MsgBoxStyle.Information, DISPLAY_NAME)
                    NumSaving.Focus()
                    Return False
                End If
            Else
                MsgBox("保有期間を設定して下さい", MsgBoxStyle.Information, DISPLAY_NAME)
                NumSaving.Focus()
                Return False
            End If
            ' Edits go into the gnrl instance loaded by ReadEnvironFile; nothing reaches the file
            ' until xmlFileMake below.
            If gnrl.setEditValue("DATA_ARRANGE", "DATATERM", NumSaving.Text.Trim) = False Then
                MsgBox("設定内容の保存に失敗しました。" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return False
            End If
            If gnrl.setEditValue("DATA_ARRANGE", "AUTODELETE", rdbAutoDelYes.Checked) = False Then
                MsgBox("設定内容の保存に失敗しました。" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return False
            End If
            ' TIMING is saved as c_START or c_END only, so any state other than rdbStart checked
            ' saves END.
            If rdbStart.Checked Then
                If gnrl.setEditValue("DATA_ARRANGE", "TIMING", c_START) = False Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Return False
                End If
            Else
                If gnrl.setEditValue("DATA_ARRANGE", "TIMING", c_END) = False Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Return False
                End If
            End If

            'スケジューラの自動実行設定
            If SetStartUp(rdbScheduleYes.Checked) = False Then
                ' The shortcut is copied or deleted before xmlFileMake runs, so if the XML write
                ' fails, the Startup folder already reflects the new choice.
                MsgBox("設定内容の保存に失敗しました。", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return False
            End If

            'XML書き込み
            If gnrl.xmlFileMake() = False Then
                MsgBox("設定内容の保存に失敗しました。" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return False
            End If

            Return True
        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました。" & vbNewLine & _
                    ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return False
        End Try
    End Function

    '***************************************************************
    '　処理概要：出荷確定済かつ出荷未送信データが存在するかをチェックする
    '　引　数　：
    '　戻り値　：存在しない＝true
    '           ：存在する＝false
    '***************************************************************
    Private Function checkShipmentFix() As Boolean
        ' Returns True when the query finds no rows, meaning nothing blocks the change. The engine
        ' and SQL names come from the screen definition's extra values, and the engine is started
        ' if not running. Any exception shows an error and returns False, which the caller treats
        ' like existing data, so its block message follows.
        Try
            Dim rDs As New DataSet
            'エンジンの開始を行う
            Dim engineName As String = scr.getExtraValue("ENGINE_NAME")

            '出荷データテーブルの読込
            Dim DataOutSQLID As String = scr.getExtraValue("DATA_OUT_SQL_ID")
            Dim DataOutTable As String = scr.getExtraValue("DATA_OUT_TABLE")

            Dim e As ZenmeRa.clsBaseEngine = Info.DBECTL.getEngine(engineName)
            If Not e.engineStatus() Then
                e.engineStart(True)
            End If

            Dim iHashTable As New WeldeVio.IT2EXHashTable
            Dim sHashTable As New WeldeVio.IT2EXHashTable

            'DataOutTableに対する固定条件を追加する
            scr.setDBWhereHashChainCode(DataOutTable, iHashTable)
            scr.setDBWhereHashUserCode(DataOutTable, iHashTable)

            e.getDataDataSet(rDs, DataOutSQLID, iHashTable, sHashTable)

            ' Only the first table of the result set is inspected.
            If rDs.Tables(0).Rows.Count = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("出荷確定データのチェックに失敗しました" & vbNewLine & _
                    ex.Message.ToString() & vbNewLine & ex.StackTrace.ToString(), MsgBoxStyle.Critical, DISPLAY_NAME)
            Return False
        End Try
    End Function

    '***************************************************************
    '　処理概要：出荷機能定義に設定に応じた画面項目設定を行う
    '           ：出荷タイプの設定に関しては、ユーザー単位の設定を優先し、
    '           ：ユーザー設定が無い場合にチェーン段階設定を読込む
    '　引　数　：
    '   処理説明：-
    '　戻り値　：
    '***************************************************************
    Private Function setShipmentInfo() As Boolean
        ' Fills the shipment section from Info rather than from the XML; the save handler also
        ' calls it after a declined license to restore the last saved state.
        Try
            'チェーン段階設定が「出荷機能を使用しない」の場合、
            '画面操作を出来ないようにする
            If Info.CHAIN_SHIPTYPE_DEFAULT = 9 Then
                ' A chain default of 9 disables the whole section and returns before any radio
                ' button is set.
                btnSave_Shipment.Enabled = False
                grpShipmentType.Enabled = False
                grpShipmentPackingCreateCondition.Enabled = False
                Return True
            End If

            '出荷タイプのセット
            '出荷タイプ：出荷伝票はチェーン段階設定を表示する
            If Info.CHAIN_SHIPTYPE_SHIPMENT = 0 Then    '0=出荷伝票を使用可能にする
                rdbShipmentType1.Enabled = True
            Else
                rdbShipmentType1.Enabled = False
            End If

            '出荷タイプ：出荷梱包あり（紐付なし）はチェーン段階設定を表示する
            If Info.CHAIN_SHIPTYPE_NONPACKING = 0 Then  '0=出荷梱包あり（紐付なし）を使用可能にする
                rdbShipmentType2.Enabled = True
            Else
                rdbShipmentType2.Enabled = False
            End If

            '出荷タイプ：出荷梱包あり（紐付あり）はチェーン段階設定を表示する
            If Info.CHAIN_SHIPTYPE_PACKING = 0 Then     '0=出荷梱包あり（紐付あり）を使用可能にする
                rdbShipmentType3.Enabled = True
            Else
                rdbShipmentType3.Enabled = False
            End If

            ' Checking a type here raises the type handlers, which may enable the condition group
            ' and check rdbCondition1 for the third type; the condition block below then sets the
            ' final state. A USER_SHIPTYPE outside 0 to 2 leaves no type checked.
            Select Case Info.USER_SHIPTYPE
                Case 0
                    '出荷伝票
                    rdbShipmentType1.Checked = True

                Case 1
                    '出荷梱包あり（紐付き無し）
                    rdbShipmentType2.Checked = True

                Case 2
                    '出荷梱包あり（紐付き有り）
                    rdbShipmentType3.Checked = True

            End Select

            '梱包作成条件設定
            Select Case Info.USER_SHIP_CONDITION
                Case 0
                    'リダイレクト機能使用時
                    rdbCondition1.Text = c_DirectNM
                    rdbCondition2.Visible = True
                    rdbCondition1.Checked = True

                Case 1
                    'リダイレクト機能不使用時
                    rdbCondition1.Text = c_DirectNM
                    rdbCondition2.Visible = True
                    rdbCondition2.Checked = True

                Case 5
                    rdbCondition1.Text = c_DaisharinNM
                    rdbCondition2.Visible = False
                    rdbCondition1.Checked = True

                ' Code 9 clears both options and disables the group whatever type was checked
                ' above. A code not listed leaves the controls as the type handlers set them.
                Case 9
                    rdbCondition1.Text = c_DirectNM
                    rdbCondition2.Visible = True
                    rdbCondition1.Checked = False
                    rdbCondition2.Checked = False
                    grpShipmentPackingCreateCondition.Enabled = False

            End Select
            '00='訂正後直接納品先納品日
            '01='最終納品先納品日
            '05='大車輪連携使用
            '09='使用しない

            Return True

        Catch ex As Exception
            MsgBox("設定情報の読込に失敗しました。" & vbNewLine & _
                    ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return False
        End Try
    End Function

    Private Function setTestKbn() As Boolean

        Try

            ' Only "1" selects rbTestKbn_2; any other value, including an empty one, selects
            ' rbTestKbn_1.
            If Info.TEST_FLG = "1" Then
                rbTestKbn_2.Checked = True
            Else
                rbTestKbn_1.Checked = True
            End If
            Return True

        Catch ex As Exception
            MsgBox("設定情報の読込に失敗しました。" & vbNewLine & _
                    ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return False
        End Try

    End Function
#End Region

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' スケジュール起動の設定を行う
    ''' </summary>
    ''' <param name="startUpFlg">[in]スケジューラを自動起動にするか否か</param>
    ''' -----------------------------------------------------------------------------
    Private Function SetStartUp(ByVal startUpFlg As Boolean) As Boolean
        Try
            ' The shortcut path is the current user's Startup folder from GetFolderPath joined
            ' with c_SELSALIA_S, the same path getSchedulerStartUp checks.
            Dim scStartDirectory As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Startup), c_SELSALIA_S)

            If startUpFlg Then
                ' c_SELSALIA_S has no leading backslash, so DIR_WK is joined without a
                ' separator of its own. An existing shortcut is overwritten.
                System.IO.File.Copy(Info.DIR_WK & c_SELSALIA_S, scStartDirectory, True)
            Else
                ' Deleting only when the file exists makes turning auto-start off a no-op when no
                ' shortcut is present. Any exception shows a message without a caption and returns
                ' False.
                If System.IO.File.Exists(scStartDirectory) = True Then
                    System.IO.File.Delete(scStartDirectory)
                End If
            End If
            Return True

        Catch ex As Exception

            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets blnAutoSchedule from whether the shortcut exists. ReadEnvironFile ignores the return
    ''' value, and on an exception the field keeps its previous value.
    ''' </summary>
    Private Function getSchedulerStartUp() As Boolean
        Try
            Dim scStartDirectory As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Startup), c_SELSALIA_S)

            If System.IO.File.Exists(scStartDirectory) = True Then
                blnAutoSchedule = True
            Else
                blnAutoSchedule = False
            End If

            Return True
        Catch ex As Exception

            Return False
        End Try

    End Function

End Class
