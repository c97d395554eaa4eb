' Shows and saves environment settings for the current chain and user, spread over four areas:
' data retention and auto-delete, the scheduler startup shortcut, the shipment function with item
' auto-registration, and the test flag. OnLoad builds the screen controller and three
' general-settings XML objects from Info.DIR_CHAIN_XML, then fills the controls from those files,
' from Info and from the Startup folder. Each area has its own save path, and each path runs
' initWriteXml, then setEditValue, then xmlFileMake. The retention, auto-delete, timing and
' scheduler settings are written only by DataSaving. Several saves also copy the chosen values
' into the shared Info object, so the rest of the program sees them without rereading the files.
Imports IT2ShareInfo
Imports IT2ShareInfo.clsShareInfo

Public Class frmEnvironment

    '*****************定数定義****************

    Private Info As clsShareInfo                    '共有情報
    ''' <summary>
    ''' Created in OnLoad from Info's database control, chain code and user code. It must exist
    ''' before initScreen, the title lookup and the extra values read by checkShipmentFix.
    ''' </summary>
    Private scr As GarleDex.clsScreenCtl        '画面制御
    ''' <summary>
    ''' One instance is shared by ReadEnvironFile, DataSaving and Button1_Click, covering the
    ''' DATA_ARRANGE and ITEM_AUTO_REC sections of the same file.
    ''' </summary>
    Private gnrl As WeldeVio.clsGeneralXml      '汎用設定
    Private Const DISPLAY_ID As String = "DISP_FrmEnvDefinitMaintenance"        '画面ID(画面XMLファイル名)
    Private Const GN_XMLID As String = "GN_EnvDefinitMaintenance"           '汎用設定XMLのID
    ''' <summary>
    ''' These are the only values written to DATA_ARRANGE/TIMING. On read, any other stored text
    ''' shows as END.
    ''' </summary>
    Private Const c_START As String = "START"
    Private Const c_END As String = "END"

    ''' <summary>
    ''' Holds this initial text until OnLoad replaces it with the screen title. Message boxes raised
    ''' before that point use the initial text as their caption.
    ''' </summary>
    Private DISPLAY_NAME As String = "FrmEnvDefinitMaintenance"

    ''' <summary>
    ''' Holds SHIPMENT_TYPE and PACKING_CREATE_CONDITION, each stored under Info.USER_CODE.
    ''' </summary>
    Private gnrl_SHIP As WeldeVio.clsGeneralXml      '汎用設定
    Private Const GN_XMLID_SHIP As String = "GN_SHIPMENT_PACKING"           '汎用設定XMLのID

    ''' <summary>
    ''' Its file name comes from Info.c_GN_TEST_FLG_FILE rather than a constant in this form. The
    ''' file holds TEST_FLG under Info.USER_CODE.
    ''' </summary>
    Private gnrl_TestKbn As WeldeVio.clsGeneralXml      '汎用設定

    '出荷機能定義
    'DB保存値
    Private Const c_ShipmentID As String = "SHIPMENT"
    ''' <summary>
    ''' These stored strings pair with Info values. SHIPMENT, NON_PACKING and PACKING map to
    ''' USER_SHIPTYPE 0, 1 and 2. DIRECT, FINAL, DAISHARIN and NONUSE map to USER_SHIP_CONDITION 0,
    ''' 1, 5 and 9.
    ''' </summary>
    Private Const c_NonPackingID As String = "NON_PACKING"
    Private Const c_PackingID As String = "PACKING"
    Private Const c_DirectID As String = "DIRECT"
    Private Const c_FinalID As String = "FINAL"
    Private Const c_NonUseID As String = "NONUSE"
    Private Const c_DaisharinID As String = "DAISHARIN"

    '表示名称
    Private Const c_DirectNM As String = "訂正後直接納品先納品日"
    ''' <summary>
    ''' rdbCondition1 shows one of these two captions, depending on whether shipment type 3 is
    ''' selected.
    ''' </summary>
    Private Const c_DaisharinNM As String = "大車輪連携使用"

    'ライセンス機能
    Private Const c_DaisharinFnc As String = "大車輪連携機能"

    'Scheduler
    Private Const c_SelsaLia As String = "\SelsaLia.exe"
    ''' <summary>
    ''' getSchedulerStartUp sets this from whether the shortcut exists. ReadEnvironFile then reads
    ''' it to choose the schedule radio button.
    ''' </summary>
    Private blnAutoSchedule As Boolean = False

    Private Const c_COPYPATH1 As String = "C:\Documents and Settings\"
    Private Const c_COPYPATH2 As String = "\スタート メニュー\プログラム\スタートアップ\"
    ''' <summary>
    ''' The same file name is used for the copy source under Info.DIR_WK and for the target in the
    ''' user's Startup folder.
    ''' </summary>
    Private Const c_SELSALIA_S As String = "SelsaLia.lnk"


    '=========================================================
    'メソッド名  :New()
    '機能        :コンストラクタ
    '引数        :なし
    '戻り値      :なし
    '=========================================================
    Public Sub New()
        '** デフォルトのコンストラクタ

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    '=========================================================
    'メソッド名  :New(byref prmInfo As clsShareInfo)
    '機能        :コンストラクタ
    '引数        :(i/o)prmInfo      共有情報クラス
    '戻り値      :なし
    '=========================================================
    Public Sub New(ByRef prmInfo As clsShareInfo)
        '** コンストラクタ

        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '共有情報
        Info = prmInfo

    End Sub

#Region "フォーム閉じる処理"
    ''' <summary>
    ''' Info must already be set by the parameterized constructor, because OnLoad reads it at once.
    ''' Any exception here shows a message, logs level 9 and disposes the form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try

            MyBase.OnLoad(e)

            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            gnrl = New WeldeVio.clsGeneralXml(IO.Path.Combine(Info.DIR_CHAIN_XML, GN_XMLID & ".xml"))
            gnrl_SHIP = New WeldeVio.clsGeneralXml(IO.Path.Combine(Info.DIR_CHAIN_XML, GN_XMLID_SHIP & ".xml"))

            ' The test-flag file name comes from Info.
            gnrl_TestKbn = New WeldeVio.clsGeneralXml(IO.Path.Combine(Info.DIR_CHAIN_XML, Info.c_GN_TEST_FLG_FILE & ".xml"))

            ' Must run before getMyTitle and every setSimpleObjectProperty call below, because
            ' those read the loaded screen definition.
            Call scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            'OEM差し替え
            If Info.SYSTEM_OEM_FLG = 1 Then

                'フォームのプロパティを設定する
                Call scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)

                'ラベルのテキスト設定
                Me.Label3.Text = "Zallalix起動時、もしくは終了時にデータの整理を自動的に行います"
                Me.Label6.Text = "スケジューラにJOBが登録してある時間にZallalixが起動している場合、JOBは実行されませんのでご注意ください"

                'イメージリストの変更
                Me.ctlToolBar_Exit.ImageList = Me.oemImageList
                ' Picks the first image of oemImageList once the toolbar is switched to that list.
                Me.ToolBarButton1.ImageIndex = 0

            End If


            Me.Text = scr.getMyTitle
            ' Captions of later messages now use the screen title.
            DISPLAY_NAME = Me.Text

            Call scr.setSimpleObjectProperty(Me.Label1)
            Call scr.setSimpleObjectProperty(Me.Label2)
            Call scr.setSimpleObjectProperty(Me.Label3)
            Call scr.setSimpleObjectProperty(Me.Label4)
            Call scr.setSimpleObjectProperty(Me.Label5)
            Call scr.setSimpleObjectProperty(Me.Label6)
            Call scr.setSimpleObjectProperty(Me.Label7)


            Call scr.setSimpleObjectProperty(Me.grpDataDel)
            Call scr.setSimpleObjectProperty(Me.rdbAutoDelYes)
            Call scr.setSimpleObjectProperty(Me.rdbAutoDelNo)
            Call scr.setSimpleObjectProperty(Me.grpDelTiming)
            Call scr.setSimpleObjectProperty(Me.rdbStart)
            Call scr.setSimpleObjectProperty(Me.rdbEnd)
            Call scr.setSimpleObjectProperty(Me.grpScheDefine)
            Call scr.setSimpleObjectProperty(Me.rdbScheduleYes)
            Call scr.setSimpleObjectProperty(Me.rdbScheduleNo)


            Call scr.setSimpleObjectProperty(Me.grpShipmentType)
            Call scr.setSimpleObjectProperty(Me.grpShipmentPackingCreateCondition)
            Call scr.setSimpleObjectProperty(Me.rdbShipmentType1)
            Call scr.setSimpleObjectProperty(Me.rdbShipmentType2)
            Call scr.setSimpleObjectProperty(Me.rdbShipmentType3)
            Call scr.setSimpleObjectProperty(Me.rdbCondition1)
            Call scr.setSimpleObjectProperty(Me.rdbCondition2)


            'テスト区分
            Call scr.setSimpleObjectProperty(Me.lblTestKbn)
            Call scr.setSimpleObjectProperty(Me.rbTestKbn_1)
            Call scr.setSimpleObjectProperty(Me.rbTestKbn_2)

            ' Loads in this order: retention settings and scheduler state first, then shipment
            ' settings from Info, then the test flag. A False return only shows a message, and
            ' loading carries on.
            Call Me.ReadEnvironFile()                           '環境定義ファイル読込
            Call Me.setShipmentInfo()
            Call Me.setTestKbn()                                'テスト区分の設定

            '処理履歴追加
            Call Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "画面開始", 0)


            '画面描画
            Me.Refresh()

        Catch ex As Exception
            ' Shows the stack trace, logs with level 9, and disposes the form so it never stays
            ' open half built.
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Call Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "画面作成エラー", 9)

            '強制終了
            Me.Dispose()
        End Try
    End Sub

    '=========================================================
    'メソッド名  :OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    '機能        :終了処理
    '引数        :(Ref)e
    '=========================================================
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Only logs the close. Nothing is saved here, so closing with the window's close box skips
        ' DataSaving.
        Call Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "画面終了", 0)
    End Sub

    '=========================================================
    'メソッド名  :OnClosed(e As EventArgs)
    '機能        :終了処理
    '引数        :
    '=========================================================
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Disposes the form once it has closed.
        Me.Dispose()
    End Sub
#End Region

    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        ' This is the only place the first-tab and scheduler settings are written. After a
        ' validation message the form stays open.
        If DataSaving() = False Then
            Exit Sub
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation with a message that depends on the retention value, then runs the data
    ''' arrangement immediately. The stored settings are neither used nor changed.
    ''' </summary>
    Private Sub btnDataDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataDelete.Click
        Dim strTitleMsg As String
        Dim iRet As MsgBoxResult
        ' The string is compared to 0 through VB's implicit conversion. A value of 0 means
        ' deleting data older than today, while, for example, 3 produces the "3 months"
        ' confirmation text.
        If Me.NumSaving.Value.ToString = 0 Then
            strTitleMsg = "本日より以前に受信又は作成されたデータを削除しますが、よろしいですか？"
            iRet = CType(MsgBox(strTitleMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text), MsgBoxResult)
        Else
            strTitleMsg = "保有期間 " & Me.NumSaving.Value.ToString & " ヶ月でデータ整理を開始しますが、よろしいですか？"
            iRet = CType(MsgBox(strTitleMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text), MsgBoxResult)
        End If

        If iRet = MsgBoxResult.Yes Then

            ' The trimmed Text, not Value, is what gets logged and passed on.
            Dim strRetentionPeriod As String = Me.NumSaving.Text.Trim

            ' The maintenance form is only created to call DataArrange; it is never shown.
            Dim frmMainte As frmDBMaintenance = New frmDBMaintenance(Info)

            Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "データ整理実行 " & "[" & strRetentionPeriod & "]", 0)

            If frmMainte.DataArrange(strRetentionPeriod, True, False, True) = False Then

                MsgBox("データ整理中に重大なエラーが発生しました" & vbNewLine & "このままの状態で、サポート窓口までご連絡をお願いします", MsgBoxStyle.Critical, DISPLAY_NAME)
                Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "データ整理実行中に重大なエラーが発生したため、処理を中断しました", 0)
            Else

                MsgBox("データ整理が完了しました", MsgBoxStyle.Information, Me.Text)
                Info.setProcHistory("環境定義ﾒﾝﾃﾅﾝｽ", "データ整理実行完了", 0)
            End If
            ' The cursor is reset after both success and failure.
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Wired to Click rather than CheckedChanged, so setting Checked in code does not raise it.
    ''' ReadEnvironFile calls it directly for that reason. The delete-timing group is enabled only
    ''' when auto-delete is Yes.
    ''' </summary>
    Private Sub rdbAutoDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAutoDelNo.Click, rdbAutoDelYes.Click
        If rdbAutoDelYes.Checked = True Then
            grpDelTiming.Enabled = True
        Else
            grpDelTiming.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Starts the scheduler executable from Info.DIR_BIN_NEW. A failure shows a message and leaves
    ''' the form as it was.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchedule.Click
        Try
            ' c_SelsaLia begins with a backslash, so DIR_BIN_NEW is joined without adding a
            ' separator.
            Process.Start(Info.DIR_BIN_NEW & c_SelsaLia)
        Catch ex As Exception
            MsgBox("スケジューラの起動に失敗しました" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, Me.TabPage3.Text)
        End Try
    End Sub


    ''' <summary>
    ''' Checks in a fixed order before writing anything: first that no confirmed, unsent shipment
    ''' data exists, then that types 2 and 3 have a condition, then the license for type 3. Any
    ''' failure exits without touching the file or Info.
    ''' </summary>
    Private Sub btnSave_Shipment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave_Shipment.Click
        Dim strShipTypeDB As String
        Dim strPackingConDB As String
        Try
            '出荷残データのチェック
            If checkShipmentFix() = False Then
                ' checkShipmentFix also returns False when its query throws, so a database error
                ' blocks the change as well.
                MsgBox("出荷確定済かつ出荷未送信データが存在する場合、出荷機能定義の変更を行うことはできません" & vbNewLine & _
                       vbNewLine & "出荷機能定義の変更を行うには、出荷確定済データの確定解除を行うか、全ての出荷確定済データの送信を行って下さい", MsgBoxStyle.Information, Me.TabPage3.Text)
                Exit Sub
            Else
                'チェックOK、続行
            End If

            ' Shipment type 1 needs no packing condition; types 2 and 3 each need one of the two
            ' condition buttons.
            If Me.rdbShipmentType2.Checked = True Or Me.rdbShipmentType3.Checked = True Then
                If Me.rdbCondition1.Checked = False And Me.rdbCondition2.Checked = False Then
                    MsgBox("出荷梱包作成条件を指定して下さい", MsgBoxStyle.Information, Me.TabPage3.Text)
                    Exit Sub
                End If
            End If

            '大車輪利用判定
            If Me.rdbShipmentType3.Checked = True Then
                ' May open the license input dialog. If the license is still missing,
                ' setShipmentInfo restores the radio buttons from Info, which is unchanged because
                ' nothing has been saved yet.
                If CheckLicenseDaisharin() = False Then
                    'ライセンス取得しない
                    MsgBox("ライセンス登録を行わない場合、大車輪連携機能をご利用になりません" & vbNewLine & _
                           "ご利用になる場合は、再度ライセンス登録画面から登録を行ってください", MsgBoxStyle.Exclamation, Me.TabPage3.Text)
                    Call setShipmentInfo()
                    Exit Sub
                End If
            End If


            ' initWriteXml must succeed before any setEditValue. If it fails, the message shows
            ' gnrl_SHIP.ERR_MSG.
            If Me.gnrl_SHIP.initWriteXml = True Then
                ' Maps the selected type to both the stored string and Info.USER_SHIPTYPE.
                If Me.rdbShipmentType1.Checked = True Then
                    strShipTypeDB = Me.c_ShipmentID
                    Info.USER_SHIPTYPE = 0
                ElseIf Me.rdbShipmentType2.Checked = True Then
                    strShipTypeDB = Me.c_NonPackingID
                    Info.USER_SHIPTYPE = 1
                ElseIf Me.rdbShipmentType3.Checked = True Then
                    strShipTypeDB = Me.c_PackingID
                    Info.USER_SHIPTYPE = 2
                End If
                If Me.gnrl_SHIP.setEditValue(Info.USER_CODE, "SHIPMENT_TYPE", strShipTypeDB) = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.TabPage3.Text)
                    Exit Sub
                End If

                '梱包あり の場合のみ、設定あり
                If Me.rdbShipmentType3.Checked = False Then
                    ' Used when type 3 is not selected. Condition1 maps to DIRECT/0 and condition2
                    ' to FINAL/1. Neither checked, which is the case for type 1 because its
                    ' handler clears both, maps to NONUSE/9.
                    If Me.rdbCondition1.Checked = True Then
                        strPackingConDB = Me.c_DirectID
                        Info.USER_SHIP_CONDITION = 0
                    ElseIf Me.rdbCondition2.Checked = True Then
                        strPackingConDB = Me.c_FinalID
                        Info.USER_SHIP_CONDITION = 1
                    Else
                        strPackingConDB = Me.c_NonUseID
                        Info.USER_SHIP_CONDITION = 9
                    End If
                Else
                    ' With type 3, only rdbCondition1 is visible. Checked gives DAISHARIN/5;
                    ' otherwise NONUSE/9 is used.
                    If Me.rdbCondition1.Checked = True Then
                        strPackingConDB = Me.c_DaisharinID
                        Info.USER_SHIP_CONDITION = 5
                    Else
                        strPackingConDB = Me.c_NonUseID
                        Info.USER_SHIP_CONDITION = 9
                    End If
                End If

                ' Info.USER_SHIPTYPE and USER_SHIP_CONDITION have already been assigned by this
                ' point. If a write below fails, Info keeps the new values in memory while the
                ' file does not.
                If Me.gnrl_SHIP.setEditValue(Info.USER_CODE, "PACKING_CREATE_CONDITION", strPackingConDB) = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.TabPage3.Text)
                    Exit Sub
                Else
                    ' Only xmlFileMake puts the edited values onto disk; the earlier setEditValue
                    ' calls stage them.
                    If Me.gnrl_SHIP.xmlFileMake = False Then
                        MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_SHIP.ERR_MSG, MsgBoxStyle.Exclamation, Me.TabPage3.Text)
                        Exit Sub
                    End If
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
    ''' Has the same body as rdbShipmentType3_CheckedChanged. Between them, every type change is
    ''' caught, because it always checks or unchecks type 1 or type 3. Example: switching from type
    ''' 3 to type 2 fires the type 3 handler. Type 1 is off and type 3 is now off, so the condition
    ''' group is enabled, rdbCondition1 gets the direct caption back and rdbCondition2 reappears.
    ''' </summary>
    Private Sub rdbShipmentType1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbShipmentType1.CheckedChanged
        If Me.rdbShipmentType1.Checked = True Then
            Me.grpShipmentPackingCreateCondition.Enabled = False
            Me.rdbCondition1.Checked = False
            Me.rdbCondition2.Checked = False
        Else
            Me.grpShipmentPackingCreateCondition.Enabled = True
            If Me.rdbShipmentType3.Checked = True Then
                Me.rdbCondition1.Text = c_DaisharinNM
                Me.rdbCondition2.Visible = False
                ' Checking condition1 automatically for type 3 means the save's condition check
                ' always passes for that type.
                Me.rdbCondition1.Checked = True
            Else
                Me.rdbCondition1.Text = c_DirectNM
                Me.rdbCondition2.Visible = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' Reads the state of both type 1 and type 3 rather than only the sender, so it gives the same
    ''' result whichever radio changed.
    ''' </summary>
    Private Sub rdbShipmentType3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbShipmentType3.CheckedChanged
        If Me.rdbShipmentType1.Checked = True Then
            Me.grpShipmentPackingCreateCondition.Enabled = False
            Me.rdbCondition1.Checked = False
            Me.rdbCondition2.Checked = False
        Else
            Me.grpShipmentPackingCreateCondition.Enabled = True
            If Me.rdbShipmentType3.Checked = True Then
                Me.rdbCondition1.Text = c_DaisharinNM
                Me.rdbCondition2.Visible = False
                Me.rdbCondition1.Checked = True
            Else
                Me.rdbCondition1.Text = c_DirectNM
                Me.rdbCondition2.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the two item auto-registration flags as "TRUE" or "FALSE" text, through the same gnrl
    ''' instance that DataSaving later writes with.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            If Me.gnrl.initWriteXml = True Then
                ' Checked.ToString.ToUpper turns the Boolean into "TRUE" or "FALSE".
                ' ReadEnvironFile turns this back into a Boolean with CBool.
                If Me.gnrl.setEditValue("ITEM_AUTO_REC", "NEW", Me.chkNew.Checked.ToString.ToUpper) = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Exit Sub
                End If
                If Me.gnrl.setEditValue("ITEM_AUTO_REC", "UP", Me.chkUp.Checked.ToString.ToUpper) = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Exit Sub
                End If
                If gnrl.xmlFileMake = False Then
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

    ''' <summary>
    ''' sender is Object, so .Checked is resolved at run time. Unchecking New also unchecks Up.
    ''' </summary>
    Private Sub chkNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNew.CheckedChanged
        If sender.Checked = False Then
            Me.chkUp.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Together with chkNew_CheckedChanged, this keeps Up from ever being checked while New is
    ''' unchecked.
    ''' </summary>
    Private Sub chkUp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUp.CheckedChanged
        If sender.Checked = True Then
            Me.chkNew.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Stores "0" for production (rbTestKbn_1) or "1" for test (rbTestKbn_2). Info.TEST_FLG changes
    ''' only after xmlFileMake succeeds.
    ''' </summary>
    Private Sub btnSave_TestKbn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave_TestKbn.Click
        Dim strTestKbnDB As String
        Try

            '区分のチェック
            If Me.rbTestKbn_1.Checked = False And Me.rbTestKbn_2.Checked = False Then
                MsgBox("テスト区分を指定して下さい", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            If gnrl_TestKbn.initWriteXml = True Then
                'テスト区分
                If Me.rbTestKbn_1.Checked = True Then '本番
                    strTestKbnDB = "0"
                ElseIf Me.rbTestKbn_2.Checked = True Then 'テスト
                    strTestKbnDB = "1"
                End If

                If gnrl_TestKbn.setEditValue(Info.USER_CODE, "TEST_FLG", strTestKbnDB) = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_TestKbn.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Exit Sub
                End If
                If gnrl_TestKbn.xmlFileMake = False Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_TestKbn.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Exit Sub
                End If
                Info.TEST_FLG = strTestKbnDB
            Else
                MsgBox("設定内容の保存に失敗しました" & vbNewLine & gnrl_TestKbn.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Exit Sub
            End If

            MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)

        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
        End Try
    End Sub

#Region "プライベートメソッド"
    '=========================================================
    'メソッド名  :CheckLicenseDaisharin() As Boolean
    '機能        :ライセンス有無チェック
    '引数        :(Ret)Boolean
    '=========================================================
    Private Function CheckLicenseDaisharin() As Boolean
        ' Checks the license, shows the input dialog modally when it is missing, then checks
        ' again. The function returns False only when both checks fail.
        Dim cls As PriroTia.clsLicenseCheck
        Dim Frm As PriroTia.frmOptionLicenseInput
        Try

            cls = New PriroTia.clsLicenseCheck

            Frm = New PriroTia.frmOptionLicenseInput(c_DaisharinFnc)

            If cls.DaisharinLicenseCheck() = False Then
                Frm.ShowDialog()
                Frm.Dispose()

                If cls.DaisharinLicenseCheck() = False Then
                    Return (False)
                End If
            End If

            Return (True)

        Catch ex As Exception
            ' Rethrows to btnSave_Shipment_Click, whose catch shows the error.
            Throw ex

        End Try
    End Function

    '=========================================================
    'メソッド名  :ReadEnvironFile() As Boolean
    '機能        :環境定義ファイル読込
    '引数        :(Ret)Boolean   True=正常　False=異常
    '=========================================================
    Private Function ReadEnvironFile() As Boolean
        ' Reads the DATA_ARRANGE and ITEM_AUTO_REC values into the controls and reads the
        ' scheduler shortcut state. It returns False after showing its own message if the file
        ' cannot be prepared or an exception occurs.
        Dim iSaveDays As Integer
        Dim blnAutoDel As Boolean
        Dim strTiming As String

        Try
            If Me.gnrl.initWriteXml = True Then
                ' An empty DATATERM keeps the value NumSaving already shows and writes it back
                ' unchanged at the end.
                If gnrl.getValue("DATA_ARRANGE", "DATATERM") = String.Empty Then
                    ' Relies on VB's implicit String-to-Integer conversion of the control's text.
                    iSaveDays = Me.NumSaving.Text
                Else
                    iSaveDays = Integer.Parse(gnrl.getValue("DATA_ARRANGE", "DATATERM"))
                End If

                If gnrl.getValue("DATA_ARRANGE", "AUTODELETE") <> String.Empty Then
                    ' CBool parses the stored text, such as "True". When AUTODELETE is empty,
                    ' blnAutoDel stays False and auto-delete shows No.
                    blnAutoDel = CBool(gnrl.getValue("DATA_ARRANGE", "AUTODELETE"))
                End If

                If gnrl.getValue("DATA_ARRANGE", "TIMING") <> String.Empty Then
                    strTiming = gnrl.getValue("DATA_ARRANGE", "TIMING")
                End If

                ' Must run before the schedule radio buttons are set below, since it fills
                ' blnAutoSchedule.
                Call getSchedulerStartUp()

                'アイテムダウンロード自動登録/更新
                If gnrl.getValue("ITEM_AUTO_REC", "NEW") <> String.Empty Then
                    ' The order matters because of the coupled check handlers. Example:
                    ' NEW="FALSE" and UP="TRUE" first clear chkNew, which clears Up. Setting Up
                    ' then re-checks New, so both end up checked.
                    Me.chkNew.Checked = CBool(gnrl.getValue("ITEM_AUTO_REC", "NEW"))
                End If
                If gnrl.getValue("ITEM_AUTO_REC", "UP") <> String.Empty Then
                    Me.chkUp.Checked = CBool(gnrl.getValue("ITEM_AUTO_REC", "UP"))
                End If



                Me.NumSaving.Text = iSaveDays
                If blnAutoDel = True Then
                    rdbAutoDelYes.Checked = True
                Else
                    rdbAutoDelNo.Checked = True
                End If

                ' Missing or unknown TIMING values all select the END button.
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


                If Me.blnAutoSchedule = True Then
                    rdbScheduleYes.Checked = True
                Else
                    rdbScheduleNo.Checked = True
                End If

                ' Needed because the handler is wired to Click, which setting Checked in code does
                ' not raise. Without it, the timing group's enabled state would not follow the
                ' loaded value.
                rdbAutoDel_CheckedChanged(New System.Object, New System.EventArgs)

            Else
                MsgBox("設定ﾌｧｲﾙの読込に失敗しました。", MsgBoxStyle.Critical, DISPLAY_NAME)
                Return (False)
            End If

            Return (True)

        Catch ex As Exception
            MsgBox("設定ﾌｧｲﾙの読込時にエラーが発生しました" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return (False)
        End Try
    End Function

    '=========================================================
    'メソッド名  :DataSaving() As Boolean
    '機能        :データ保存
    '引数        :なし
    '戻り値      :(Ret)Boolean   True=正常　False=異常
    '=========================================================
    Private Function DataSaving() As Boolean
        ' Validates the retention months before staging anything: the value must be non-empty,
        ' numeric, at most two characters after trimming, no more than 12 and not below 0.
        ' Example: "13" passes the length check and fails the >12 check, "100" fails on length,
        ' and "-1" has length 2 and fails the <0 check.
        Try
            If Me.NumSaving.Text <> String.Empty Then
                If Not IsNumeric(Me.NumSaving.Text.Trim) Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & "保有期間には数値を入力して下さい", MsgBoxStyle.Information, DISPLAY_NAME)
                    Me.NumSaving.Focus()
                    Return (False)
                End If
                ' The length check comes before CInt, so a long numeric string such as
                ' "99999999999" is rejected before it could overflow the conversion.
                If Me.NumSaving.Text.Trim.Length > 2 Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & "保有期間には12ヶ月以下の値を入力して下さい", MsgBoxStyle.Information, DISPLAY_NAME)
                    Me.NumSaving.Focus()
                    Return (False)
                End If
                If CInt(Me.NumSaving.Text.Trim) > 12 Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & "保有期間には12ヶ月以下の値を入力して下さい", MsgBoxStyle.Information, DISPLAY_NAME)
                    Me.NumSaving.Focus()
                    Return (False)
                End If
                If CInt(Me.NumSaving.Text.Trim) < 0 Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & "保有期間には0以上の値を入力して下さい", MsgBoxStyle.Information, DISPLAY_NAME)
                    Me.NumSaving.Focus()
                    Return (False)
                End If
            Else
                MsgBox("保有期間を設定して下さい", MsgBoxStyle.Information, DISPLAY_NAME)
                Me.NumSaving.Focus()
                Return (False)
            End If

            ' Does not call initWriteXml itself. It works on the gnrl state left by
            ' ReadEnvironFile at load, or by a later Button1_Click.
            If gnrl.setEditValue("DATA_ARRANGE", "DATATERM", Me.NumSaving.Text.Trim) = False Then
                MsgBox("設定内容の保存に失敗しました。" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return (False)
            End If

            ' Passes the Boolean Checked value; ReadEnvironFile reads it back with CBool.
            If gnrl.setEditValue("DATA_ARRANGE", "AUTODELETE", Me.rdbAutoDelYes.Checked) = False Then
                MsgBox("設定内容の保存に失敗しました。" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return (False)
            End If

            ' Anything other than rdbStart stores END.
            If Me.rdbStart.Checked = True Then
                If gnrl.setEditValue("DATA_ARRANGE", "TIMING", c_START) = False Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Return (False)
                End If
            Else
                If gnrl.setEditValue("DATA_ARRANGE", "TIMING", c_END) = False Then
                    MsgBox("設定内容の保存に失敗しました。" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Return (False)
                End If
            End If

            ' The Startup shortcut is copied or deleted before xmlFileMake. If the XML write then
            ' fails, the shortcut change has still happened.
            If Me.SetStartUp(Me.rdbScheduleYes.Checked) = False Then
                MsgBox("設定内容の保存に失敗しました。", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return (False)
            End If

            ' Only here do the staged DATA_ARRANGE edits reach disk. An earlier False return
            ' leaves the file as it was.
            If gnrl.xmlFileMake = False Then
                MsgBox("設定内容の保存に失敗しました。" & vbNewLine & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return (False)
            End If

            Return (True)

        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました。" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return (False)
        End Try
    End Function

    '=========================================================
    'メソッド名  :checkShipmentFix() As Boolean
    '機能        :出荷確定済データのチェック
    '引数        :(Ret)Boolean   True=正常　False=異常
    '=========================================================
    Private Function checkShipmentFix() As Boolean
        ' Returns True only when the query returns no rows for this chain and user. Any exception
        ' shows a message and returns False, which the caller treats like existing data.
        Dim DBChkDs As DataSet

        Try
            Dim strENGINE_NAME As String '接続するエンジン名
            Dim strDATA_OUT_SQL_ID As String '更新用ＳＱＬの名前
            Dim strDATA_OUT_TABLE As String '更新対象となるテーブルの名前

            DBChkDs = New DataSet

            ' The engine, SQL ID and table names come from the screen definition loaded by
            ' initScreen.
            strENGINE_NAME = scr.getExtraValue("ENGINE_NAME")
            strDATA_OUT_SQL_ID = scr.getExtraValue("DATA_OUT_SQL_ID")
            strDATA_OUT_TABLE = scr.getExtraValue("DATA_OUT_TABLE")


            Dim de As ZenmeRa.clsBaseEngine = Info.DBECTL.getEngine(strENGINE_NAME) 'DBエンジンオブジェクトを作製。

            ' Starts the engine only when it is not already running.
            If de.engineStatus = False Then
                Call de.engineStart()
            End If
            Dim hs_where As WeldeVio.IT2EXHashTable 'where文
            Dim hs_update As WeldeVio.IT2EXHashTable

            hs_where = New WeldeVio.IT2EXHashTable
            hs_update = New WeldeVio.IT2EXHashTable

            ' The WHERE conditions restrict the query to the current chain code and user code of
            ' the configured table.
            Call scr.setDBWhereHashChainCode(strDATA_OUT_TABLE, hs_where)
            Call scr.setDBWhereHashUserCode(strDATA_OUT_TABLE, hs_where)

            ' hs_update is passed empty; only the WHERE values are filled.
            Call de.getDataDataSet(DBChkDs, strDATA_OUT_SQL_ID, hs_where, hs_update)

            ' Only the first table of the result set is counted.
            If DBChkDs.Tables(0).Rows.Count = 0 Then
                Return (True)
            End If

            Return (False)

        Catch ex As Exception
            MsgBox("出荷確定データのチェックに失敗しました" & vbNewLine & _
                    ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return (False)
        End Try
    End Function

    '=========================================================
    'メソッド名  :setShipmentInfo() As Boolean
    '機能        :出荷情報設定
    '引数        :(Ret)Boolean   True=正常　False=異常
    '=========================================================
    Private Function setShipmentInfo() As Boolean

        Try


            ' A chain default of 9 disables the whole shipment section and its save button, so no
            ' type can be chosen.
            If Info.CHAIN_SHIPTYPE_DEFAULT = 9 Then
                '未設定

                '既存の機能設定なし
                Me.btnSave_Shipment.Enabled = False
                Me.grpShipmentType.Enabled = False
                Me.grpShipmentPackingCreateCondition.Enabled = False
            Else
                ' Each type's radio button is enabled only when its chain flag is 0.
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

                ' Setting Checked here fires the type handlers, which may already check
                ' rdbCondition1. The condition Select below runs afterwards and sets the final
                ' state. Any other USER_SHIPTYPE value leaves all three buttons as designed.
                Select Case Info.USER_SHIPTYPE
                    Case 0
                        Me.rdbShipmentType1.Checked = True
                    Case 1
                        Me.rdbShipmentType2.Checked = True
                    Case 2
                        Me.rdbShipmentType3.Checked = True
                End Select

                ' Case 9 disables the condition group even when type 2 or 3 is selected, so the
                ' user must change type to pick a condition again.
                Select Case Info.USER_SHIP_CONDITION
                    Case 0 '直接納品
                        Me.rdbCondition1.Text = c_DirectNM
                        Me.rdbCondition2.Visible = True
                        Me.rdbCondition1.Checked = True
                    Case 1 '最終納品先
                        Me.rdbCondition1.Text = c_DirectNM
                        Me.rdbCondition2.Visible = True
                        Me.rdbCondition2.Checked = True
                    Case 5 '大車輪連携先
                        Me.rdbCondition1.Text = c_DaisharinNM
                        Me.rdbCondition2.Visible = False
                        Me.rdbCondition1.Checked = True
                    Case 9 '作成条件なし
                        Me.rdbCondition1.Text = c_DirectNM
                        Me.rdbCondition2.Visible = True
                        Me.rdbCondition1.Checked = False
                        Me.rdbCondition2.Checked = False
                        Me.grpShipmentPackingCreateCondition.Enabled = False
                End Select

            End If


            Return (True)

        Catch ex As Exception
            MsgBox("設定情報の読込に失敗しました。" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return (False)
        End Try
    End Function

    '=========================================================
    'メソッド名  :setTestKbn() As Boolean
    '機能        :テスト区分設定
    '引数        :(Ret)Boolean   True=正常　False=異常
    '=========================================================
    Private Function setTestKbn() As Boolean
        Try
            'テスト区分
            If Info.TEST_FLG = "1" Then
                Me.rbTestKbn_2.Checked = True
            Else
                Me.rbTestKbn_1.Checked = True
            End If

            Return (True)

        Catch ex As Exception
            MsgBox("設定情報の読込に失敗しました。" & vbNewLine & ex.Message.ToString & vbNewLine & ex.StackTrace.ToString, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return (False)
        End Try
    End Function

    '=========================================================
    'メソッド名  :SetStartUp(startUpFlg as Boolean) As Boolean
    'スタート処理
    '機能：自動起動OFFの場合、起動ディレクトリに作成された
    'ショートカットファイルの削除を行い、
    '自動起動ONの場合、ショートカットファイルのコピーを行う
    '引数        :(In)startUpFlg 自動起動フラグ
    '(Ret)Boolean   True=正常　False=異常
    '=========================================================
    Private Function SetStartUp(ByVal startUpFlg As Boolean) As Boolean
        ' Targets the current user's Startup folder through Environment.SpecialFolder.Startup.
        Try
            '起動ディレクトリ内ファイルパス設定
            Dim sFilePath As String = IO.Path.Combine( _
                System.Environment.GetFolderPath( _
                System.Environment.SpecialFolder.Startup), _
                c_SELSALIA_S)

            ' The source is a plain concatenation of Info.DIR_WK and the file name, so DIR_WK must
            ' end with a path separator. Copy overwrites any existing shortcut.
            If startUpFlg = True Then
                ''' 自動起動がON

                'ショートカットファイル（ＩＴ２Ｓｃｈｅｄｕｌｅｒ）をコピーする
                System.IO.File.Copy(Info.DIR_WK & c_SELSALIA_S, sFilePath, True)
            Else
                ''自動起動がOFF

                If System.IO.File.Exists(sFilePath) = True Then
                    'ショートカットファイル（ＩＴ２Ｓｃｈｅｄｕｌｅｒ）を削除する
                    System.IO.File.Delete(sFilePath)
                End If
            End If

            Return (True)

        Catch ex As Exception
            ' Shows the error without a caption, and DataSaving then shows its own save-failed
            ' message.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            Return (False)
        End Try
    End Function

    '=========================================================
    'メソッド名  :getSchedulerStartUp() As Boolean
    '戻り値      :(Ret)Boolean   True=正常　False=異常
    '機能        :自動タイミング設定
    '
    '=========================================================
    Private Function getSchedulerStartUp() As Boolean
        ' An exception returns False without touching blnAutoSchedule, which then keeps its
        ' earlier value, initially False. ReadEnvironFile ignores the return value.
        Try

            '起動フォルダにショートカットファイルが存在するならば
            If System.IO.File.Exists(System.IO.Path.Combine( _
                System.Environment.GetFolderPath( _
                System.Environment.SpecialFolder.Startup), _
                c_SELSALIA_S)) = True Then

                blnAutoSchedule = True
            Else
                blnAutoSchedule = False
            End If


            Return (True)

        Catch ex As Exception
            Return (False)

        End Try

    End Function
#End Region

End Class
