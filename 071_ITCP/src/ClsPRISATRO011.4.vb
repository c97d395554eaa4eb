' Lets the user pick a date and, optionally, group and shop codes, then shows matching rows in a
' fixed 15-row detail grid where rows can be ticked and sent to an update step. OnLoad reads the
' "PRISATRO01" configuration, applies form and control properties, and fills the key combo boxes
' depending on the shared shop-group setting; it then builds the row array and clears the panels.
' The form runs in two modes held in FLG_CTL. In "KEY" mode the key fields are enabled and the
' detail rows are hidden; in "DATA" mode the keys are locked and the rows are shown.
' LP_SetDisplayStatus applies each mode and is called from OnLoad and from the toolbar handler.
' LP_SetControl must fill clcControl before anything that indexes rows 1 to 15, and OnClosed
' releases the configuration loaded at startup and logs the end.
Partial Public Class ClsPRISATRO011
    Inherits System.Windows.Forms.Form

#Region "       起動時処理"

    ''' <summary>
    ''' Configuration-driven setup runs only when GetConfFile succeeds, but the initialization calls
    ''' after the If run in every case, so the form still reaches KEY mode when the configuration
    ''' could not be loaded.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' ==== 定数定義(Constants) ====
        ' ==== 変数定義(Variables) ====
        Dim strGRP_CODE() As Object
        ' GetConfInfo fills this row array as an output; the code reads only row 0's VALUE column,
        ' and only after a True result.
        Dim dsGetConfData As DataRow()

        ' ==== 処理プロセス ====

        '■ INIデータ定義
        Dim clsCO01 As New Collection
        ' On False, no control properties, combo items, KOUMOKU values or start log entry are set
        ' or written.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITCP", "PRISATRO01") = True Then

            Dim iLoopCount As Integer

            With ITZ99Z.p_ITZ09E
                ' フォームの属性を設定
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("PRISATRO01"))

                ' コントロールを設定
                .SetCtlProp(Me.Name, grpMSESelect, .p_dsFuncConf.Tables("PRISATRO01"))
                .SetCtlProp(Me.Name, lblKey1, .p_dsFuncConf.Tables("PRISATRO01"))
                .SetCtlProp(Me.Name, lblKey2, .p_dsFuncConf.Tables("PRISATRO01"))

                ' 値設定
                cboKey1.Text = String.Empty
                ' The key combos start empty, and items are added only when the shop selection
                ' group is visible.
                cboKey2.Text = String.Empty

                ' MSEコンボボックスにデータを設定する
                If grpMSESelect.Visible = True Then

                    ' The system-wide MSEGRP setting decides whether group codes are offered; if
                    ' it cannot be found, the form closes instead of guessing.
                    If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), dsGetConfData) = True Then
                        ' The value goes into shared ITZ99Z state, so other code reading
                        ' MSE_MSE_GRP_ENABLED sees what this form loaded.
                        ITZ99Z.MSE_MSE_GRP_ENABLED = CStr(dsGetConfData(0)("VALUE"))
                    Else
                        '取得できなかった場合
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "店グループ情報の使用有無が特定できません", Me.Text)
                        Me.Close()
                        ' Close returns to this method, so Exit Sub is what stops the rest of the
                        ' load from running on a closing form.
                        Exit Sub
                    End If

                    ' Only the exact strings "YES" and "NO" are handled; any other value leaves
                    ' both combos empty and visible.
                    Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                        Case "YES"
                            'グループコードの使用がYESの場合
                            ITZ99Z.p_ITZ09G.GetCboStringGRPCD(strGRP_CODE, 1)
                            cboKey1.Items.AddRange(strGRP_CODE.Clone)
                            ITZ99Z.p_ITZ09G.GetCboStringMSECD(strGRP_CODE, 1)
                            cboKey2.Items.AddRange(strGRP_CODE.Clone)

                        ' Without groups, cboKey1 takes the shop codes and the second key pair is
                        ' hidden; hiding cboKey2 also turns off the group-required check in
                        ' LP_DataCheckProc.
                        Case "NO"
                            'グループコードの使用がNOの場合
                            ITZ99Z.p_ITZ09G.GetCboStringMSECD(strGRP_CODE, 1)
                            cboKey1.Items.AddRange(strGRP_CODE.Clone)

                            cboKey2.Visible = False
                            lblKey2.Visible = False
                    End Select


                Else
                    ' When shop selection is hidden, the data-select group is shifted to the fixed
                    ' left coordinate 218.
                    grpDataSelect.Left = 218
                End If
                .SetCtlProp(Me.Name, lblKoumoku1, .p_dsFuncConf.Tables("PRISATRO01"))
                .SetCtlProp(Me.Name, lblKoumoku2, .p_dsFuncConf.Tables("PRISATRO01"))
                .SetCtlProp(Me.Name, lblKoumoku3, .p_dsFuncConf.Tables("PRISATRO01"))
                .SetCtlProp(Me.Name, lblKoumoku4, .p_dsFuncConf.Tables("PRISATRO01"))
                .SetCtlProp(Me.Name, lblKoumoku5, .p_dsFuncConf.Tables("PRISATRO01"))
                .SetCtlProp(Me.Name, lblKoumokuMse, .p_dsFuncConf.Tables("PRISATRO01"))


                For iLoopCount = 1 To 5
                    ' Keys KOUMOKU1 to KOUMOKU5 fill strKOUMOKU(1) to strKOUMOKU(5); a key that is
                    ' not found leaves its element unchanged.
                    If .GetConfInfo("KOUMOKU", "KOUMOKU" & CStr(iLoopCount), .p_dsFuncConf.Tables("PRISATRO01"), dsGetConfData) = True Then
                        strKOUMOKU(iLoopCount) = CStr(dsGetConfData(0)("VALUE"))
                    End If
                Next

                'ログ
                ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM _
                                    , ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

            End With

        End If

        ' ==== 初期処理(Initialize) ===
        Call LP_SetControl()
        ' LP_SetControl runs first because LP_SetDisplayStatus indexes clcControl.
        Call LP_InitKeyFrm()     ' キー項目クリア
        Call LP_InitDataFrm()    ' データ項目クリア

        ' === データのロード
        FLG_CTL = "KEY"
        Call LP_SetDisplayStatus(FLG_CTL)

        ' === 表示
        Call Me.Refresh()

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' 設定ファイルを開放
        ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO01")

        'ログ
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM _
                            , ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub
#End Region

#Region "       コントロール初期化"

    'コントロール配列に代入
    Private Sub LP_SetControl()

        ' The 15 display rows are addressed by indexes 1 to 15, so index 0 is never assigned.
        ReDim clcControl(15)

        ' Slot n gathers the checkbox and the seven labels whose names end in n, so the display
        ' code can address a whole row by its index.
        clcControl(1).ctl_KAKUTEI = chkSel1
        clcControl(1).ctl_NOU_DT = lblNouDT1
        clcControl(1).ctl_DEN_NO = lblDenNO1
        clcControl(1).ctl_SYA_CD = lblSyaCD1
        clcControl(1).ctl_MSE_CD = lblMseCD1
        clcControl(1).ctl_MSE_NM = lblMseNM1
        clcControl(1).ctl_SU = lblSumSyuryo1
        clcControl(1).ctl_GEN_GAK = lblSumGenka1

        clcControl(2).ctl_KAKUTEI = chkSel2
        clcControl(2).ctl_NOU_DT = lblNouDT2
        clcControl(2).ctl_DEN_NO = lblDenNO2
        clcControl(2).ctl_SYA_CD = lblSyaCD2
        clcControl(2).ctl_MSE_CD = lblMseCD2
        clcControl(2).ctl_MSE_NM = lblMseNM2
        clcControl(2).ctl_SU = lblSumSyuryo2
        clcControl(2).ctl_GEN_GAK = lblSumGenka2

        clcControl(3).ctl_KAKUTEI = chkSel3
        clcControl(3).ctl_NOU_DT = lblNouDT3
        clcControl(3).ctl_DEN_NO = lblDenNO3
        clcControl(3).ctl_SYA_CD = lblSyaCD3
        clcControl(3).ctl_MSE_CD = lblMseCD3
        clcControl(3).ctl_MSE_NM = lblMseNM3
        clcControl(3).ctl_SU = lblSumSyuryo3
        clcControl(3).ctl_GEN_GAK = lblSumGenka3

        clcControl(4).ctl_KAKUTEI = chkSel4
        clcControl(4).ctl_NOU_DT = lblNouDT4
        clcControl(4).ctl_DEN_NO = lblDenNO4
        clcControl(4).ctl_SYA_CD = lblSyaCD4
        clcControl(4).ctl_MSE_CD = lblMseCD4
        clcControl(4).ctl_MSE_NM = lblMseNM4
        clcControl(4).ctl_SU = lblSumSyuryo4
        clcControl(4).ctl_GEN_GAK = lblSumGenka4

        clcControl(5).ctl_KAKUTEI = chkSel5
        clcControl(5).ctl_NOU_DT = lblNouDT5
        clcControl(5).ctl_DEN_NO = lblDenNO5
        clcControl(5).ctl_SYA_CD = lblSyaCD5
        clcControl(5).ctl_MSE_CD = lblMseCD5
        clcControl(5).ctl_MSE_NM = lblMseNM5
        clcControl(5).ctl_SU = lblSumSyuryo5
        clcControl(5).ctl_GEN_GAK = lblSumGenka5

        clcControl(6).ctl_KAKUTEI = chkSel6
        clcControl(6).ctl_NOU_DT = lblNouDT6
        clcControl(6).ctl_DEN_NO = lblDenNO6
        clcControl(6).ctl_SYA_CD = lblSyaCD6
        clcControl(6).ctl_MSE_CD = lblMseCD6
        clcControl(6).ctl_MSE_NM = lblMseNM6
        clcControl(6).ctl_SU = lblSumSyuryo6
        clcControl(6).ctl_GEN_GAK = lblSumGenka6

        clcControl(7).ctl_KAKUTEI = chkSel7
        clcControl(7).ctl_NOU_DT = lblNouDT7
        clcControl(7).ctl_DEN_NO = lblDenNO7
        clcControl(7).ctl_SYA_CD = lblSyaCD7
        clcControl(7).ctl_MSE_CD = lblMseCD7
        clcControl(7).ctl_MSE_NM = lblMseNM7
        clcControl(7).ctl_SU = lblSumSyuryo7
        clcControl(7).ctl_GEN_GAK = lblSumGenka7

        clcControl(8).ctl_KAKUTEI = chkSel8
        clcControl(8).ctl_NOU_DT = lblNouDT8
        clcControl(8).ctl_DEN_NO = lblDenNO8
        clcControl(8).ctl_SYA_CD = lblSyaCD8
        clcControl(8).ctl_MSE_CD = lblMseCD8
        clcControl(8).ctl_MSE_NM = lblMseNM8
        clcControl(8).ctl_SU = lblSumSyuryo8
        clcControl(8).ctl_GEN_GAK = lblSumGenka8

        clcControl(9).ctl_KAKUTEI = chkSel9
        clcControl(9).ctl_NOU_DT = lblNouDT9
        clcControl(9).ctl_DEN_NO = lblDenNO9
        clcControl(9).ctl_SYA_CD = lblSyaCD9
        clcControl(9).ctl_MSE_CD = lblMseCD9
        clcControl(9).ctl_MSE_NM = lblMseNM9
        clcControl(9).ctl_SU = lblSumSyuryo9
        clcControl(9).ctl_GEN_GAK = lblSumGenka9

        clcControl(10).ctl_KAKUTEI = chkSel10
        clcControl(10).ctl_NOU_DT = lblNouDT10
        clcControl(10).ctl_DEN_NO = lblDenNO10
        clcControl(10).ctl_SYA_CD = lblSyaCD10
        clcControl(10).ctl_MSE_CD = lblMseCD10
        clcControl(10).ctl_MSE_NM = lblMseNM10
        clcControl(10).ctl_SU = lblSumSyuryo10
        clcControl(10).ctl_GEN_GAK = lblSumGenka10

        clcControl(11).ctl_KAKUTEI = chkSel11
        clcControl(11).ctl_NOU_DT = lblNouDT11
        clcControl(11).ctl_DEN_NO = lblDenNO11
        clcControl(11).ctl_SYA_CD = lblSyaCD11
        clcControl(11).ctl_MSE_CD = lblMseCD11
        clcControl(11).ctl_MSE_NM = lblMseNM11
        clcControl(11).ctl_SU = lblSumSyuryo11
        clcControl(11).ctl_GEN_GAK = lblSumGenka11

        clcControl(12).ctl_KAKUTEI = chkSel12
        clcControl(12).ctl_NOU_DT = lblNouDT12
        clcControl(12).ctl_DEN_NO = lblDenNO12
        clcControl(12).ctl_SYA_CD = lblSyaCD12
        clcControl(12).ctl_MSE_CD = lblMseCD12
        clcControl(12).ctl_MSE_NM = lblMseNM12
        clcControl(12).ctl_SU = lblSumSyuryo12
        clcControl(12).ctl_GEN_GAK = lblSumGenka12

        clcControl(13).ctl_KAKUTEI = chkSel13
        clcControl(13).ctl_NOU_DT = lblNouDT13
        clcControl(13).ctl_DEN_NO = lblDenNO13
        clcControl(13).ctl_SYA_CD = lblSyaCD13
        clcControl(13).ctl_MSE_CD = lblMseCD13
        clcControl(13).ctl_MSE_NM = lblMseNM13
        clcControl(13).ctl_SU = lblSumSyuryo13
        clcControl(13).ctl_GEN_GAK = lblSumGenka13

        clcControl(14).ctl_KAKUTEI = chkSel14
        clcControl(14).ctl_NOU_DT = lblNouDT14
        clcControl(14).ctl_DEN_NO = lblDenNO14
        clcControl(14).ctl_SYA_CD = lblSyaCD14
        clcControl(14).ctl_MSE_CD = lblMseCD14
        clcControl(14).ctl_MSE_NM = lblMseNM14
        clcControl(14).ctl_SU = lblSumSyuryo14
        clcControl(14).ctl_GEN_GAK = lblSumGenka14

        ' Slot 15 is the last one, matching the hard-coded row limit of 15 in Button_Click and
        ' LP_SetDisplayStatus.
        clcControl(15).ctl_KAKUTEI = chkSel15
        clcControl(15).ctl_NOU_DT = lblNouDT15
        clcControl(15).ctl_DEN_NO = lblDenNO15
        clcControl(15).ctl_SYA_CD = lblSyaCD15
        clcControl(15).ctl_MSE_CD = lblMseCD15
        clcControl(15).ctl_MSE_NM = lblMseNM15
        clcControl(15).ctl_SU = lblSumSyuryo15
        clcControl(15).ctl_GEN_GAK = lblSumGenka15

    End Sub
#End Region

#Region "       ボタンクリック時処理"
    ' **********************************************************************************
    '   処理概要: 各ボタンのクリック時処理
    '   引    数: sender : コントロールオブジェクト
    '         e      : マウスクリックイベントパラメタ
    '   戻 り 値:  なし
    ' **********************************************************************************
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer.ButtonClick, ctlToolBer_Exit.ButtonClick

        '明細行数を判定
        Dim iIndex As Integer
        ' The number of usable rows is the smaller of intMaxRow and 15. For example, 8 gives 8 and
        ' 40 gives 15; zero or less makes the select-all loop do nothing.
        If intMaxRow < 15 Then
            iIndex = intMaxRow
        Else
            iIndex = 15     '明細表示行数
        End If

        ' クリックボタンで処理を分岐
        Dim intLoopCnt As Integer
        Dim blnAllCheck As Boolean
        Dim intIdx As Integer

        ' クリックされたバンド名により処理を分岐する
        Select Case CType(sender, Control).Name

            ' The exit button sits on its own toolbar and closes the form at once, skipping the
            ' index dispatch below.
            Case "ctlToolBer_Exit"
                Me.Close()
                Exit Sub

            Case "ctlToolBer"
                ' The action is chosen by the button's position in ctlToolBer: 0 returns to key
                ' mode, 1 reads data, 2 selects all, and 3 commits. Reordering the toolbar buttons
                ' shifts these actions.
                intIdx = ctlToolBer.Buttons.IndexOf(e.Button)

            Case Else
                ' 処理なし
                Exit Sub

        End Select

        ' ボタンがクリックされた時の処理

        Select Case intIdx

            Case 0

                ' FLG_CTLに合わせコントロールのEnableを設定
                FLG_CTL = "KEY"
                Call LP_SetDisplayStatus(FLG_CTL)

            Case 1

                ' データ入力チェック
                If LP_DataCheckProc() = False Then
                    Exit Sub    'すぐ内で処理（Msg)している。
                End If

                'データがある場合は項目セット・・・・
                'すぐ内で処理（Msg)している。
                Select Case ITZ99Z.p_intChainMod
                    ' A p_intChainMod of 1 selects LP_DataReadProc_V2; any other value uses
                    ' LP_DataReadProc. A failed read leaves the form in KEY mode.
                    Case 1
                        If LP_DataReadProc_V2() = False Then
                            Exit Sub
                        End If
                    Case Else
                        If LP_DataReadProc() = False Then
                            Exit Sub
                        End If
                End Select

                'FLG_CTLに合わせコントロールのEnableを設定
                FLG_CTL = "DATA"
                ' Switching to DATA unchecks the visible rows and resets the scroll bar and
                ' intTopRow to 1 before LP_SetDataFrm runs.
                Call LP_SetDisplayStatus(FLG_CTL)

                'セットしたコントロール内容を配列に移す
                Call LP_SetDataFrm()

            Case 2

                ' The toggle button's Pushed state after the click decides whether rows are
                ' checked or unchecked. Only the visible rows, up to iIndex, are changed before
                ' LP_SaveToArray(7) records them.
                blnAllCheck = e.Button.Pushed

                For intLoopCnt = 1 To iIndex
                    clcControl(intLoopCnt).ctl_KAKUTEI.Checked = blnAllCheck
                Next


                'セットしたコントロール内容を配列に移す
                LP_SaveToArray(7)

            ' Checkbox states are saved first so the update sees the current ticks. Whether or not
            ' the update succeeds, the key and data panels are cleared and KEY mode is restored,
            ' so the loaded list is discarded after a failure too.
            Case 3
                'セットしたコントロール内容を配列に移す
                LP_SaveToArray(0)

                '更新処理を行う
                If LP_UpdateProc = False Then
                    '更新処理に失敗した場合
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(7, , Me.Text)
                Else
                    '更新処理が成功した場合
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "出荷を確定しました", Me.Text)
                End If

                'コントロールを初期化
                LP_InitKeyFrm()  ' キー項目クリア
                LP_InitDataFrm() ' データ項目クリア

                'FLG_CTLに合わせコントロールのEnableを設定
                FLG_CTL = "KEY"
                Call LP_SetDisplayStatus(FLG_CTL)

            ' Any other button index does nothing.
            Case Else

        End Select

    End Sub
#End Region

#Region "       表示状態設定"

    ' **********************************************************************************
    '   処理概要: 処理モードに応じた画面の項目を設定
    '   引    数:  strFlg : 処理モード（"KEY":キー入力時,"DATA"データ入力時）
    '   戻 り 値:  なし
    ' **********************************************************************************
    Private Sub LP_SetDisplayStatus(ByVal strFlg As String)

        '明細行数を判定
        Dim iControlIndex As Integer
        ' This uses the same row cap as Button_Click: the smaller of intMaxRow and 15.
        If intMaxRow < 15 Then
            iControlIndex = intMaxRow
        Else
            iControlIndex = 15     '明細表示行数
        End If

        Select Case strFlg
            Case "KEY"
                ' === 抽出条件の場合

                ' キーフィールドをEnableに
                grpDateSelect.Enabled = True
                grpDataSelect.Enabled = True
                grpMSESelect.Enabled = True

                ' Entering KEY mode always selects the delivery-date option, whatever
                ' LP_InitKeyFrm chose.
                optNohin.Checked = True

                ' === ボタン制御

                ' 全選択ボタンのチェック状態
                tbbAllSelect.Pushed = False

                ' 全選択ボタンを無効にする
                tbbAllSelect.Enabled = False

                ' 確定ボタンを無効にする
                tbbCommit.Enabled = False

                ' 終了ボタンを有効
                tbbExit.Enabled = True

                ' 一覧表示ボタンを有効にする
                tbbItiran.Enabled = True

                ' 再表示ボタンを有効にする
                tbbRtn.Enabled = True

                ' 見出し行以外のデータフィールドを非表示に
                For Each ctlControl As Control In grpItiran.Controls
                    ' Header labels are recognized only by a Top of 16. Every other control in
                    ' grpItiran is hidden, so moving a header label off 16 would hide it.
                    If ctlControl.Top = 16 Then
                    Else
                        ctlControl.Visible = False
                    End If
                Next

            Case "DATA"
                ' === データ表示の場合

                ' キーフィールドはDisable
                grpDataSelect.Enabled = False
                grpDateSelect.Enabled = False
                grpMSESelect.Enabled = False

                ' === ボタン制御

                ' 全選択ボタンを有効にする
                tbbAllSelect.Enabled = True

                tbbCommit.Enabled = True

                ' 終了ボタンを有効
                tbbExit.Enabled = True

                ' The list button is disabled in DATA mode, so a new read needs a return to key
                ' mode first.
                tbbItiran.Enabled = False

                tbbRtn.Enabled = True

                ' Scroll value 0 corresponds to top row 1, so these two values are reset together.
                ctlScrollBar.Value = 0
                intTopRow = 1

                Dim intCount As Integer
                ' Rows 1 to iControlIndex are shown and unchecked, and the rest are hidden. For
                ' example, with intMaxRow 6, rows 1–6 are visible and rows 7–15 are hidden.
                For intCount = 1 To iControlIndex
                    clcControl(intCount).ctl_KAKUTEI.Checked = False
                    clcControl(intCount).ctl_KAKUTEI.Visible = True
                    clcControl(intCount).ctl_NOU_DT.Visible = True
                    clcControl(intCount).ctl_DEN_NO.Visible = True
                    clcControl(intCount).ctl_SYA_CD.Visible = True
                    clcControl(intCount).ctl_MSE_CD.Visible = True
                    clcControl(intCount).ctl_MSE_NM.Visible = True
                    clcControl(intCount).ctl_SU.Visible = True
                    clcControl(intCount).ctl_GEN_GAK.Visible = True
                Next

                For intCount = iControlIndex + 1 To 15
                    clcControl(intCount).ctl_KAKUTEI.Visible = False
                    clcControl(intCount).ctl_NOU_DT.Visible = False
                    clcControl(intCount).ctl_DEN_NO.Visible = False
                    clcControl(intCount).ctl_SYA_CD.Visible = False
                    clcControl(intCount).ctl_MSE_CD.Visible = False
                    clcControl(intCount).ctl_MSE_NM.Visible = False
                    clcControl(intCount).ctl_SU.Visible = False
                    clcControl(intCount).ctl_GEN_GAK.Visible = False
                Next

        End Select

    End Sub
#End Region

#Region "FormInitialize"
    ' キーフォーム初期化プロシージャ（INPUT項目）
    Private Sub LP_InitKeyFrm()

        ' The date combos are rebuilt before index 0 is selected; setting SelectedIndex to 0
        ' requires at least one item in each combo.
        LPblnSetcboDate() '日付の設定

        cboNohinDate.SelectedIndex = 0
        cboJushinDate.SelectedIndex = 0

        ' The key combos reset to their first item only when something is already selected; a
        ' combo with SelectedIndex -1 stays empty.
        If cboKey1.SelectedIndex >= 0 Then
            cboKey1.SelectedIndex = 0
        End If

        If cboKey2.SelectedIndex >= 0 Then
            cboKey2.SelectedIndex = 0
        End If

        optMikakutei.Checked = True

    End Sub
    ' データフォーム初期化プロシージャ（OUTPUT項目）
    Private Sub LP_InitDataFrm()
        Dim ctl As Control

        For Each ctl In grpItiran.Controls
            ' Only controls whose first ten name characters are "lblKoumoku" keep their text, so
            ' the header captions survive while every data field is blanked.
            If Mid(ctl.Name, 1, 10) <> "lblKoumoku" Then
                ctl.Text = ""
            End If
        Next

    End Sub
#End Region

#Region "DataCheckProcedure"
    ' **********************************************************************************
    '   処理概要: データ入力チェック（存在errも含む）
    '   引    数: 無し
    '   戻 り 値: True  - データあり
    '            : False - データなし
    '   備    考:
    ' **********************************************************************************
    Private Function LP_DataCheckProc() As Object

        ' ==== 定数定義 ====

        ' ==== 変数定義 ====
        Dim clcError As New Collection    ' エラーコントロール

        ' ==== 初期処理 ====

        ' === エラーリリース

        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboKey1)
        ' Error marks from the previous check are released first, so a control corrected since
        ' then is no longer flagged.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNohinDate)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJushinDate)

        ' 画面で入力チェックを行う

        '必須チェック(MSE_CODE)
        If grpMSESelect.Visible = True And cboKey2.Visible = True Then
            ' This check applies only when both group and shop combos are shown. It flags a shop
            ' code entered without a valid group code, and the message travels in the control's
            ' Tag.
            If ITZ99Z.p_ITZ09C.TextInputCheck(cboKey1) = False And Trim(cboKey2.Text) <> String.Empty Then
                cboKey1.Tag = "グループコードを選択して下さい"
                clcError.Add(cboKey1)
            End If
        End If

        ' Only the date that matches the selected option is required: cboNohinDate when optNohin
        ' is checked, otherwise cboJushinDate.
        If optNohin.Checked = True Then

            If Trim(cboNohinDate.Text) = String.Empty Then
                cboNohinDate.Tag = "納品日を指定して下さい"
                clcError.Add(cboNohinDate)
            End If
        Else
            If Trim(cboJushinDate.Text) = String.Empty Then
                cboJushinDate.Tag = "受信日を指定して下さい"
                clcError.Add(cboJushinDate)
            End If
        End If

        ' SetCtlError is called even when the collection is empty, and the result below depends
        ' only on the error count.
        Call ITZ99Z.p_ITZ09C.SetCtlError(clcError)

        ' === 抽出処理

        If clcError.Count() = 0 Then
            ' The Object return holds a Boolean, which Button_Click compares with False.
            LP_DataCheckProc = True
        Else
            LP_DataCheckProc = False
        End If
    End Function
#End Region

End Class
