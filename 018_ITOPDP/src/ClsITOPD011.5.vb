' Lists slip headers for the current chain and vendor code, filtered by the key combos, and lets
' the user tick rows and then confirm them or release their confirmation. OnLoad reads the screen
' configuration, builds the fixed WHERE clause and binds the row controls, then leaves the form in
' KEY mode. Button_Click moves the form between states. The list button validates the keys, reads
' rows into clcLine and switches to DATA mode. The select-all and commit buttons copy checkbox
' states into clcLine through LP_SaveToArray before LP_UpdateProc runs. Shared state includes
' clcControl (screen row slots 1 to intDispRow), clcLine (data rows 1 to intMaxRow), intTopRow
' (the first data row shown) and FLG_CTL (the current mode).
Option Strict Off
Option Explicit On


Imports System.Data.OleDb
Imports ITZ09A

Imports ITZ99Z

Partial Public Class ClsITOPD011
    Inherits System.Windows.Forms.Form

#Region " プロパティ"
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' フォーム起動時イベント
    ''' </summary>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Raises the Load event before this form's own setup runs.
        MyBase.OnLoad(e)
        Dim blnRtn As Boolean

        Dim wkFl As New Collection
        Dim wkSakujo() As Object
        Dim wk() As DataRow

        ' Only the configuration setup and the start history entry depend on GetConfFile returning
        ' True; the WHERE clause and control setup below run either way.
        If p_ITZ09E.GetConfFile(strSysID, strSysSubID) Then
            With p_ITZ09E
                'フォーム・コントロール初期化
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(strSysSubID))
                .SetCtlProp(Me.Name, lblKoumoku1, .p_dsFuncConf.Tables(strSysSubID))
                .SetCtlProp(Me.Name, lblKoumoku2, .p_dsFuncConf.Tables(strSysSubID))
                .SetCtlProp(Me.Name, lblKoumoku3, .p_dsFuncConf.Tables(strSysSubID))
                .SetCtlProp(Me.Name, lblKoumoku4, .p_dsFuncConf.Tables(strSysSubID))
                .SetCtlProp(Me.Name, lblKoumoku5, .p_dsFuncConf.Tables(strSysSubID))
                ' Fills strKOUMOKU(1) to strKOUMOKU(7) from the KOUMOKU1 to KOUMOKU7 entries;
                ' LP_DataReadProc uses them as column names, with entries 1-4 feeding
                ' wk_KOUMOKU1-4 and entries 6 and 7 feeding wk_TMP1 and wk_TMP2. If an entry is
                ' not found, that slot keeps its earlier value.
                For i As Integer = 1 To 7
                    If .GetConfInfo("KOUMOKU", "KOUMOKU" & i, .p_dsFuncConf.Tables(strSysSubID), wk) Then
                        ' Only the VALUE of the first matching row is used.
                        strKOUMOKU(i) = wk(0).Item("VALUE")
                    End If
                Next
            End With
            '起動記録書き込み
            p_ITZ09F.WriteOPHistory(2, p_strChainCD, p_strChainNM, p_strVenderCD, p_strVenderNM, p_ITZ09C.GetFormName(Me), p_ITZ09C.GetFormName(Me) & "開始")
        End If

        ' The base WHERE is stored in strSQL_allWhere and appended later by LP_DataReadProc.
        ' Single quotes in the chain and vendor codes are doubled so the value stays inside the
        ' SQL string literal, e.g. A'B becomes A''B.
        strSQL_allWhere = " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL_allWhere &= "  AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        '仮伝票
        strSQL_allWhere &= "  AND ITTDNH.DNH_TNH_DT <> 0 "
        '仮伝票日時-削除フラグ	
        strSQL_allWhere &= "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbNewLine
        '出荷日入力
        strSQL_allWhere &= "  AND ITTDNH.DNH_SHS_DT IS NULL " & vbNewLine
        '伝票日時-相手先伝送
        strSQL_allWhere &= "  AND ITTDNH.DNH_TEL_DT IS NULL " & vbNewLine
        '削除フラグ
        strSQL_allWhere &= "  AND ITTDNH.DNH_DEL_F = 0"

        'コントロールのタグおよびクラス設定
        Call LP_SetControl()

        'キー項目の初期化
        Call LP_InitKeyFrm()
        'データ表示の項目を初期化
        Call LP_InitDataFrm()

        'コントロールの表示状態を初期状態に
        FLG_CTL = "KEY"
        ' LP_SetControl has already run, so clcControl is bound before any later DATA-mode call
        ' indexes it.
        Call LP_SetDisplayStatus(FLG_CTL)

        '初期フォーカス設定
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' フォームクロース前処理
    ''' </summary>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    ''' <summary>
    ''' フォームクリア後処理
    ''' </summary>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '画面項目定義体をクリア
        p_ITZ09E.DropConfData(strSysID, strSysSubID)
        '終了処理    
        '終了記録書き込み
        p_ITZ09F.WriteOPHistory(2, p_strChainCD, p_strChainNM, p_strVenderCD, p_strVenderNM, p_ITZ09C.GetFormName(Me), p_ITZ09C.GetFormName(Me) & "終了")
    End Sub
#End Region

#Region "コントロールの設定"
    ''' <summary>
    ''' Discards any previous clcControl contents and sizes the array to intDispRow, then binds
    ''' slots 1 to 13; slot 0 is left unused. intDispRow must therefore be at least 13 for these
    ''' assignments to stay in range.
    ''' </summary>
    Private Sub LP_SetControl()
        'ObjArrayにオブジェクトを設定
        ReDim clcControl(intDispRow)
        'クラス実体に参照コントロールを参照させる
        clcControl(1).ctl_KAKUTEI = chkSel1
        ' Each slot groups one screen row: the selection checkbox plus labels for date, slip
        ' number, code, shop code, shop name, quantity total and cost total.
        clcControl(1).ctl_NOU_DT = lblNouDT1
        clcControl(1).ctl_DEN_NO = lblDenNO1
        clcControl(1).ctl_SYA_CD = lblSyaCD1
        clcControl(1).ctl_MSE_CD = lblMseCD1
        clcControl(1).ctl_MSE_NM = lblMseNM1
        clcControl(1).ctl_SU = lblSumSyuryo1
        clcControl(1).ctl_GEN_GAK = lblSumGenka1
        '----------
        clcControl(2).ctl_KAKUTEI = chkSel2
        clcControl(2).ctl_NOU_DT = lblNouDT2
        clcControl(2).ctl_DEN_NO = lblDenNO2
        clcControl(2).ctl_SYA_CD = lblSyaCD2
        clcControl(2).ctl_MSE_CD = lblMseCD2
        clcControl(2).ctl_MSE_NM = lblMseNM2
        clcControl(2).ctl_SU = lblSumSyuryo2
        clcControl(2).ctl_GEN_GAK = lblSumGenka2
        '----------
        clcControl(3).ctl_KAKUTEI = chkSel3
        clcControl(3).ctl_NOU_DT = lblNouDT3
        clcControl(3).ctl_DEN_NO = lblDenNO3
        clcControl(3).ctl_SYA_CD = lblSyaCD3
        clcControl(3).ctl_MSE_CD = lblMseCD3
        clcControl(3).ctl_MSE_NM = lblMseNM3
        clcControl(3).ctl_SU = lblSumSyuryo3
        clcControl(3).ctl_GEN_GAK = lblSumGenka3
        '----------
        clcControl(4).ctl_KAKUTEI = chkSel4
        clcControl(4).ctl_NOU_DT = lblNouDT4
        clcControl(4).ctl_DEN_NO = lblDenNO4
        clcControl(4).ctl_SYA_CD = lblSyaCD4
        clcControl(4).ctl_MSE_CD = lblMseCD4
        clcControl(4).ctl_MSE_NM = lblMseNM4
        clcControl(4).ctl_SU = lblSumSyuryo4
        clcControl(4).ctl_GEN_GAK = lblSumGenka4
        '----------
        clcControl(5).ctl_KAKUTEI = chkSel5
        clcControl(5).ctl_NOU_DT = lblNouDT5
        clcControl(5).ctl_DEN_NO = lblDenNO5
        clcControl(5).ctl_SYA_CD = lblSyaCD5
        clcControl(5).ctl_MSE_CD = lblMseCD5
        clcControl(5).ctl_MSE_NM = lblMseNM5
        clcControl(5).ctl_SU = lblSumSyuryo5
        clcControl(5).ctl_GEN_GAK = lblSumGenka5
        '----------
        clcControl(6).ctl_KAKUTEI = chkSel6
        clcControl(6).ctl_NOU_DT = lblNouDT6
        clcControl(6).ctl_DEN_NO = lblDenNO6
        clcControl(6).ctl_SYA_CD = lblSyaCD6
        clcControl(6).ctl_MSE_CD = lblMseCD6
        clcControl(6).ctl_MSE_NM = lblMseNM6
        clcControl(6).ctl_SU = lblSumSyuryo6
        clcControl(6).ctl_GEN_GAK = lblSumGenka6
        '----------
        clcControl(7).ctl_KAKUTEI = chkSel7
        clcControl(7).ctl_NOU_DT = lblNouDT7
        clcControl(7).ctl_DEN_NO = lblDenNO7
        clcControl(7).ctl_SYA_CD = lblSyaCD7
        clcControl(7).ctl_MSE_CD = lblMseCD7
        clcControl(7).ctl_MSE_NM = lblMseNM7
        clcControl(7).ctl_SU = lblSumSyuryo7
        clcControl(7).ctl_GEN_GAK = lblSumGenka7
        '----------
        clcControl(8).ctl_KAKUTEI = chkSel8
        clcControl(8).ctl_NOU_DT = lblNouDT8
        clcControl(8).ctl_DEN_NO = lblDenNO8
        clcControl(8).ctl_SYA_CD = lblSyaCD8
        clcControl(8).ctl_MSE_CD = lblMseCD8
        clcControl(8).ctl_MSE_NM = lblMseNM8
        clcControl(8).ctl_SU = lblSumSyuryo8
        clcControl(8).ctl_GEN_GAK = lblSumGenka8
        '----------
        clcControl(9).ctl_KAKUTEI = chkSel9
        clcControl(9).ctl_NOU_DT = lblNouDT9
        clcControl(9).ctl_DEN_NO = lblDenNO9
        clcControl(9).ctl_SYA_CD = lblSyaCD9
        clcControl(9).ctl_MSE_CD = lblMseCD9
        clcControl(9).ctl_MSE_NM = lblMseNM9
        clcControl(9).ctl_SU = lblSumSyuryo9
        clcControl(9).ctl_GEN_GAK = lblSumGenka9
        '----------
        clcControl(10).ctl_KAKUTEI = chkSel10
        clcControl(10).ctl_NOU_DT = lblNouDT10
        clcControl(10).ctl_DEN_NO = lblDenNO10
        clcControl(10).ctl_SYA_CD = lblSyaCD10
        clcControl(10).ctl_MSE_CD = lblMseCD10
        clcControl(10).ctl_MSE_NM = lblMseNM10
        clcControl(10).ctl_SU = lblSumSyuryo10
        clcControl(10).ctl_GEN_GAK = lblSumGenka10
        '----------
        clcControl(11).ctl_KAKUTEI = chkSel11
        clcControl(11).ctl_NOU_DT = lblNouDT11
        clcControl(11).ctl_DEN_NO = lblDenNO11
        clcControl(11).ctl_SYA_CD = lblSyaCD11
        clcControl(11).ctl_MSE_CD = lblMseCD11
        clcControl(11).ctl_MSE_NM = lblMseNM11
        clcControl(11).ctl_SU = lblSumSyuryo11
        clcControl(11).ctl_GEN_GAK = lblSumGenka11
        '----------
        clcControl(12).ctl_KAKUTEI = chkSel12
        clcControl(12).ctl_NOU_DT = lblNouDT12
        clcControl(12).ctl_DEN_NO = lblDenNO12
        clcControl(12).ctl_SYA_CD = lblSyaCD12
        clcControl(12).ctl_MSE_CD = lblMseCD12
        clcControl(12).ctl_MSE_NM = lblMseNM12
        clcControl(12).ctl_SU = lblSumSyuryo12
        clcControl(12).ctl_GEN_GAK = lblSumGenka12
        '----------
        clcControl(13).ctl_KAKUTEI = chkSel13
        clcControl(13).ctl_NOU_DT = lblNouDT13
        clcControl(13).ctl_DEN_NO = lblDenNO13
        clcControl(13).ctl_SYA_CD = lblSyaCD13
        clcControl(13).ctl_MSE_CD = lblMseCD13
        clcControl(13).ctl_MSE_NM = lblMseNM13
        clcControl(13).ctl_SU = lblSumSyuryo13
        ' Slot 13 is the last one bound, so only 13 data rows can be shown at once; the scroll bar
        ' handles the rest.
        clcControl(13).ctl_GEN_GAK = lblSumGenka13
    End Sub

#End Region

#Region "ボタンクリック処理"
    ''' <summary>
    ''' ツールバーボタンクリック処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer.ButtonClick, ctlToolBer_Exit.ButtonClick
        '
        '  [ データ操作ボタン] の処理
        '
        '変数宣言
        Dim i As Integer                '行カウンタ
        ' The smaller of the data row count and the slot count, e.g. 5 rows read with 13 slots
        ' gives 5, so loops never touch an unbound or empty slot.
        Dim intMax As Integer           '行オブジェクト数

        '表示行数を設定
        If intMaxRow < intDispRow Then
            intMax = intMaxRow
        Else
            intMax = intDispRow
        End If

        ' Both toolbars route here; the branch is chosen by the sending toolbar's Name.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBer_Exit"
                '終了ボタン
                If checkNoShipFixData() Then
                    Me.Close()
                End If

            Case "ctlToolBer"
                'その他ボタン
                Select Case ctlToolBer.Buttons.IndexOf(e.Button)
                    Case 0                                          '再入力ボタン
                        FLG_CTL = "KEY"
                        Call LP_SetDisplayStatus(FLG_CTL)

                    Case 1                                          '一覧表示ボタン
                        ' On a validation or read failure the form stays in KEY mode.
                        If LP_DataCheckProc() = False Then Exit Sub
                        If LP_DataReadProc() = False Then Exit Sub

                        ' DATA mode is set before LP_SetDataFrm because it resets the scroll value
                        ' to 0, sets intTopRow to 1 and unchecks the visible boxes before the data
                        ' is drawn.
                        FLG_CTL = "DATA"
                        Call LP_SetDisplayStatus(FLG_CTL)
                        Call LP_SetDataFrm()

                    Case (2)
                        '全選択ボタン
                        Dim blnCheck As Boolean = e.Button.Pushed
                        For i = 1 To intMax
                            clcControl(i).ctl_KAKUTEI.Checked = blnCheck
                        Next
                        ' Argument 7 copies slot 1's state to every data row, including rows
                        ' scrolled out of view. This is valid because the loop above has just set
                        ' all visible boxes to the same value.
                        Call LP_SaveToArray(7)

                    Case (3)
                        '確定・確定解除ボタン
                        Call LP_SaveToArray(0)
                        ' The action follows the extract option used for the listing: unconfirmed
                        ' rows are confirmed without a prompt, while confirmed rows are released
                        ' only after the user answers Yes.
                        If optMikakutei.Checked = True Then
                            '確定処理は無条件で実行
                        Else
                            '解除の場合は確認する
                            If MsgBox("確定済データを解除しますが、よろしいですか？", vbYesNo, Me.Text) = MsgBoxResult.No Then
                                Exit Sub
                            End If
                        End If

                        ' Whatever the result, the form returns to KEY mode afterward, so the list
                        ' must be read again to see the change.
                        If LP_UpdateProc() = False Then
                            p_ITZ09C.ShowMsgBox(7, Nothing, Me.Text)
                        Else
                            If optMikakutei.Checked = True Then
                                p_ITZ09C.ShowMsgBox(93, "入荷予定データの確定をしました", Me.Text)
                            Else
                                p_ITZ09C.ShowMsgBox(93, "確定解除しました", Me.Text)
                            End If
                        End If

                        Call LP_InitKeyFrm()
                        Call LP_InitDataFrm()
                        FLG_CTL = "KEY"
                        Call LP_SetDisplayStatus(FLG_CTL)
                End Select
        End Select

    End Sub

    ''' <summary>ボタンイベント共通処理</summary>
    ''' <param name="strFlg">モード(KEY/DATA)</param>
    ''' <remarks></remarks>
    Private Sub LP_SetDisplayStatus(ByVal strFlg As String)
        Dim ctlControl As Control
        Dim ctlCheckBox As CheckBox
        Dim intRow, intLoopCH As Integer

        ' Only "KEY" and "DATA" are handled; any other value changes nothing.
        Select Case strFlg
            Case "KEY"
                'キー入力時
                grpDateSelect.Enabled = True
                grpDataSelect.Enabled = True
                '選択ボタン初期化
                tbbAllSelect.Pushed = False
                'ボタン制御
                tbbAllSelect.Enabled = False
                tbbCommit.Enabled = False
                tbbExit.Enabled = True
                tbbItiran.Enabled = True
                tbbRtn.Enabled = True
                'データ入力部使用不可
                grpHosoku.Enabled = False

                'コントロール表示制御
                For Each ctlControl In grpItiran.Controls
                    ' Only controls of grpItiran whose Top is exactly 16 stay visible, so moving a
                    ' control vertically in the designer changes whether it gets hidden.
                    If ctlControl.Top <> 16 Then
                        ctlControl.Visible = False
                    End If
                Next ctlControl

                'キー項目設定
                '入力部初期値設定
                grpDateSelect.Enabled = True
                ' Setting SelectedIndex 0 requires cboUnso to hold at least one item, or the
                ' setter throws.
                cboUnso.SelectedIndex = 0
                txtSouHako.ValueText = Decimal.Zero

            Case "DATA"
                'データ表示時
                grpDateSelect.Enabled = False
                'データ入力部
                grpHosoku.Enabled = True
                'キー入力部使用不可
                grpDataSelect.Enabled = False
                'ボタン制御
                tbbAllSelect.Enabled = True
                tbbCommit.Enabled = True
                ' The commit button caption reflects the extract option in effect when the list
                ' was shown.
                If optMikakutei.Checked = True Then
                    tbbCommit.Text = "確定"
                Else
                    tbbCommit.Text = "解除"
                End If
                tbbExit.Enabled = True
                tbbItiran.Enabled = False
                tbbRtn.Enabled = True

                'スクロール範囲設定
                ctlScrollBar.Value = 0
                ' Starting at 1 keeps slot 1 mapped to data row 1, which LP_SaveToArray and the
                ' scroll logic rely on.
                intTopRow = 1
                '表示行数を設定
                If intMaxRow < intDispRow Then
                    ' Same cap as in Button_Click: the smaller of data rows and slots.
                    intRow = intMaxRow
                Else
                    intRow = intDispRow
                End If

                'チェックボックス表示制御
                For intLoopCH = 1 To intRow
                    ' Visible boxes are cleared on entering DATA mode, matching wk_KAKUTEI being
                    ' set False for each row on read.
                    clcControl(intLoopCH).ctl_KAKUTEI.Checked = False
                    clcControl(intLoopCH).ctl_KAKUTEI.Visible = True
                    clcControl(intLoopCH).ctl_NOU_DT.Visible = True
                    clcControl(intLoopCH).ctl_DEN_NO.Visible = True
                    clcControl(intLoopCH).ctl_SYA_CD.Visible = True
                    clcControl(intLoopCH).ctl_MSE_CD.Visible = True
                    clcControl(intLoopCH).ctl_MSE_NM.Visible = True
                    clcControl(intLoopCH).ctl_SU.Visible = True
                    clcControl(intLoopCH).ctl_GEN_GAK.Visible = True
                Next intLoopCH

                '残りの行を不可視にする
                For intLoopCH = intRow + 1 To intDispRow
                    clcControl(intLoopCH).ctl_KAKUTEI.Visible = False
                    clcControl(intLoopCH).ctl_NOU_DT.Visible = False
                    clcControl(intLoopCH).ctl_DEN_NO.Visible = False
                    clcControl(intLoopCH).ctl_SYA_CD.Visible = False
                    clcControl(intLoopCH).ctl_MSE_CD.Visible = False
                    clcControl(intLoopCH).ctl_MSE_NM.Visible = False
                    clcControl(intLoopCH).ctl_SU.Visible = False
                    clcControl(intLoopCH).ctl_GEN_GAK.Visible = False
                Next intLoopCH
        End Select

    End Sub

#End Region

#Region "初期化処理"
    ''' <summary>
    '''  キー項目を初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LP_InitKeyFrm()
        ' Calls LPblnSetcboDate to fill the date combo, selects the maker combo's second item (so
        ' it needs at least two entries), and selects the unconfirmed option, so a fresh listing
        ' reads unconfirmed rows and the commit button reads 確定.
        Dim ctlControl As Control
        Dim chkControl As CheckBox

        '納品日を表示
        Call LPblnSetcboDate()
        'メーカーを初期化
        cboMakerCD.SelectedIndex = 1
        '抽出区分初期化
        optMikakutei.Checked = True
    End Sub

    ''' <summary>
    '''  データ表示部を初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LP_InitDataFrm()
        ' Clears the Text of every control in grpItiran, including checkboxes, except those whose
        ' name starts with lblKoumoku; those header labels keep the text set from configuration in
        ' OnLoad.
        Dim ctlControl As Control
        Dim chkControl As CheckBox

        For Each ctlControl In grpItiran.Controls
            ' Names shorter than ten characters return a shorter string from Mid, never match and
            ' are always cleared.
            If Mid(ctlControl.Name, 1, 10) <> "lblKoumoku" Then
                ctlControl.Text = ""
            End If
        Next ctlControl

    End Sub

#End Region

#Region "Validateイベント"

#End Region

#Region "入力ロジックチェック"

    ''' <summary>
    ''' データをチェックする
    ''' </summary>
    ''' <returns>True=正常、False=エラー有</returns>
    ''' <remarks></remarks>
    Private Function LP_DataCheckProc() As Object
        '変数宣言
        Dim wkMsgBox As New Collection
        ' Clears earlier error marks on all six key combos first, so errors from a previous check
        ' do not linger.
        p_ITZ09C.ReleaseCtlError(cboMakerCD)
        p_ITZ09C.ReleaseCtlError(cboNohinDate)
        p_ITZ09C.ReleaseCtlError(cboMse)
        p_ITZ09C.ReleaseCtlError(CboNouTM)
        p_ITZ09C.ReleaseCtlError(cboSyuDt)
        p_ITZ09C.ReleaseCtlError(cboNioro)

        'メーカー
        If Trim(Me.cboMakerCD.Text) = String.Empty Then
            cboMakerCD.Tag = "メーカー識別コードを選択してください"
            wkMsgBox.Add(cboMakerCD)
        End If
        '納品日
        If Trim(cboNohinDate.Text) = String.Empty Then
            cboNohinDate.Tag = "納品予定日を選択してください"
            wkMsgBox.Add(cboNohinDate)
        End If
        'ＭＳＥ
        If Trim(cboMse.Text) = String.Empty Then
            cboMse.Tag = "店コードを選択してください"
            wkMsgBox.Add(cboMse)
        End If
        '納品時間
        If Trim(CboNouTM.Text) = String.Empty Then
            CboNouTM.Tag = "納品予定時刻を選択してください"
            wkMsgBox.Add(CboNouTM)
        End If
        '出荷日
        If Trim(cboSyuDt.Text) = String.Empty Then
            cboSyuDt.Tag = "出荷日を選択してください"
            wkMsgBox.Add(cboSyuDt)
        End If
        '荷降場所
        If Trim(cboNioro.Text) = String.Empty Then
            cboNioro.Tag = "荷降場所コードを選択してください"
            wkMsgBox.Add(cboNioro)
        End If

        'エラーメッセージ出力
        p_ITZ09C.SetCtlError(wkMsgBox)
        'コントロールのタグ表示
        If wkMsgBox.Count = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "データ取得"
    ''' <summary>
    '''  一覧データの読み込み処理
    ''' </summary>
    ''' <returns>True=読込成功、False=読込失敗</returns>
    ''' <remarks></remarks>
    Private Function LP_DataReadProc() As Boolean
        '変数宣言
        LP_DataReadProc = False

        '配列を初期化
        ReDim clcLine(0)
        '読込SQL作成
        Dim strSQL As String = "SELECT " & vbNewLine
        ' Aggregates one output row per slip number, shop, vendor and chain. Header columns are
        ' taken with MAX, and detail rows are summed for quantity and amounts.
        strSQL &= " MAX(ITTDNH.DNH_TNH_DT) as NOU, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_DEN_NO) as DEN, " & vbNewLine
        ' Splits the eight-digit DNH_TNH_DT value into characters 1-4, 5-6 and 7-8 joined by
        ' slashes. Mid, Format and & run inside the database engine, so it must accept these
        ' Access-style functions.
        strSQL &= " Mid(MAX(ITTDNH.DNH_TNH_DT),1,4) & '/' &" & vbNewLine
        strSQL &= " Mid(MAX(ITTDNH.DNH_TNH_DT),5,2) & '/' &" & vbNewLine
        strSQL &= " Mid(MAX(ITTDNH.DNH_TNH_DT),7,2) as NOU_DT, " & vbNewLine
        strSQL &= " Format(MAX(ITTDNH.DNH_RCV_DT),'yyyy/mm/dd')as RCV_DT, " & vbNewLine
        strSQL &= " ITTDNH.DNH_DEN_NO as DEN_NO, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_MSE_CD) as MSE_CD, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_MSE_NM) as MSE_NM, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_GRP_CD) as GRP_CD, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_DAT_KBN) as DAT_KBN, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_BUN_CD) as BUN_CD, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_DEN_KBN) as DEN_KBN, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_BIN) as BIN, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_URI_KBN) as URI_KBN, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_BIKO) as DNH_BIKO, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_FIL_CHR1) as FIL_CHR1, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_FIL_CHR2) as FIL_CHR2, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_FIL_CHR3) as FIL_CHR3, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_FIL_CHR4) as FIL_CHR4, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_FIL_CHR5) as FIL_CHR5, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_FIL_NUM1) as FIL_NUM1, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_FIL_NUM2) as FIL_NUM2, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_FIL_NUM3) as FIL_NUM3, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_FIL_NUM4) as FIL_NUM4, " & vbNewLine
        strSQL &= " MAX(ITTDNH.DNH_FIL_NUM5) as FIL_NUM5, " & vbNewLine
        ' The sums are formatted by the database and come back as strings, e.g. 1234.5 becomes
        ' "1,234.5" and a cost of 1234567 becomes "1,234,567".
        strSQL &= " (Format(SUM(DNM_SU),'#,##0.0')) as SUM_SU, " & vbNewLine
        strSQL &= " (Format(SUM(DNM_GEN_GAK),'###,##0')) as SUM_GEN_GAK, " & vbNewLine
        strSQL &= " (Format(SUM(DNM_BAI_GAK),'#,##0')) as SUM_BAI_GAK " & vbNewLine
        ' LEFT JOIN keeps headers with no detail rows; for them the SUM columns come back NULL.
        ' Details must match on all six key columns.
        strSQL &= " FROM ITTDNH LEFT JOIN ITTDNM ON" & vbNewLine
        strSQL &= " (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbNewLine
        strSQL &= " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbNewLine
        strSQL &= " AND (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD)" & vbNewLine
        strSQL &= " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO)  " & vbNewLine
        strSQL &= " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbNewLine
        strSQL &= " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbNewLine
        ' The base WHERE from OnLoad begins with " WHERE", so it must follow the join directly;
        ' every filter after it starts with AND.
        strSQL &= strSQL_allWhere
        ' The "指定なし" choice matches rows whose DNH_FIL_CHR2 is an empty string.
        If cboMakerCD.Text = "指定なし" Then
            strSQL &= " AND ITTDNH.DNH_FIL_CHR2 = '' " & vbNewLine
        Else
            strSQL &= " AND ITTDNH.DNH_FIL_CHR2 = '" & Replace(cboMakerCD.Text, "'", "''") & "'" & vbNewLine
        End If
        ' The combo text is parsed with CDate and compared as an eight-digit yyyyMMdd number; text
        ' that is not a date makes CDate throw.
        strSQL &= " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNohinDate.Text), "yyyyMMdd") & vbNewLine
        ' Only the text before the first colon is used as the shop code, e.g. "0123:Name" gives
        ' '0123'.
        strSQL &= " AND ITTDNH.DNH_MSE_CD = '" & Replace(cboMse.Text.Split(CType(":", Char))(0), "'", "''") & "' " & vbNewLine
        ' Selecting c_strNohinDtDef matches 0. Otherwise colons are removed and Val converts the
        ' rest, e.g. "09:30" becomes 930.
        If CboNouTM.Text = c_strNohinDtDef Then
            strSQL &= " AND ITTDNH.DNH_FIL_NUM1 = 0 " & vbNewLine
        Else
            strSQL &= " AND ITTDNH.DNH_FIL_NUM1 = " & CStr(Val(CboNouTM.Text.Replace(":", ""))) & vbNewLine
        End If

        If cboSyuDt.Text = c_strNohinDtDef Then
            strSQL &= " AND ITTDNH.DNH_FIL_NUM4 = 0 " & vbNewLine
        Else
            ' Slashes are removed before Val, so a yyyy/mm/dd value becomes an eight-digit number
            ' compared with DNH_FIL_NUM4.
            strSQL &= " AND ITTDNH.DNH_FIL_NUM4 = " & CStr(Val(cboSyuDt.Text.Replace("/", ""))) & vbNewLine
        End If

        If cboNioro.Text = c_strNohinDtDef Then
            ' The default choice matches both empty and NULL values of DNH_FIL_CHR4.
            strSQL &= " AND (ITTDNH.DNH_FIL_CHR4 = '' OR ITTDNH.DNH_FIL_CHR4 IS NULL )" & vbNewLine
        Else
            strSQL &= " AND ITTDNH.DNH_FIL_CHR4 = '" & Replace(cboNioro.Text, "'", "''") & "' " & vbNewLine
        End If
        ' The extract option chooses rows by whether DNH_SHK_DT is set (confirmed) or NULL
        ' (unconfirmed).
        If optKakutei.Checked = True Then
            '確定済
            strSQL &= " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbNewLine
        Else
            '未確定
            strSQL &= " AND ITTDNH.DNH_SHK_DT IS NULL " & vbNewLine
        End If

        strSQL &= " GROUP BY ITTDNH.DNH_DEN_NO,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_TRI_CD,DNH_SYA_CD" & vbNewLine

        strSQL &= " ORDER BY ITTDNH.DNH_DEN_NO"

        With p_ITZ09D
            ' When OpenReader fails, the function returns False without showing a message here.
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                'エラー時
                Return False
            End If
            Dim i As Long
            Dim j As Integer
            i = 0
            '取得データを配列に格納する
            Do While (.p_oleRdr.Read)
                i = i + 1
                ' Grows clcLine by one per row while keeping earlier rows; index 0 stays empty, so
                ' data occupies 1 to i.
                ReDim Preserve clcLine(i)

                clcLine(i).wk_KAKUTEI = False
                ' Column names come from configuration, so each KOUMOKU value must name a column
                ' in the SELECT list, such as NOU_DT or RCV_DT.
                clcLine(i).wk_KOUMOKU1 = .GetString(.p_oleRdr, strKOUMOKU(1))
                clcLine(i).wk_KOUMOKU2 = .GetString(.p_oleRdr, strKOUMOKU(2))
                clcLine(i).wk_KOUMOKU3 = .GetString(.p_oleRdr, strKOUMOKU(3))
                clcLine(i).wk_KOUMOKU4 = .GetString(.p_oleRdr, strKOUMOKU(4))
                ' The fifth column is always SUM_GEN_GAK, whatever KOUMOKU5 holds.
                clcLine(i).wk_KOUMOKU5 = .GetString(.p_oleRdr, "SUM_GEN_GAK")
                clcLine(i).wk_DEN_NO = .GetString(.p_oleRdr, "DEN")
                clcLine(i).wk_NOU_DT = .GetString(.p_oleRdr, "NOU")
                clcLine(i).wk_MSE_CD = .GetString(.p_oleRdr, "MSE_CD")
                clcLine(i).wk_MSE_NM = .GetString(.p_oleRdr, "MSE_NM")
                clcLine(i).wk_TMP1 = .GetString(.p_oleRdr, strKOUMOKU(6))
                clcLine(i).wk_TMP2 = .GetString(.p_oleRdr, strKOUMOKU(7))
            Loop
            ' The reader is closed and released before any message box or return.
            .p_oleRdr.Close()
            .p_oleRdr = Nothing

            ' With no rows, a message is shown and False is returned, so the caller stays in KEY
            ' mode.
            If i = 0 Then
                '取得件数0件の時、確認メッセージを表示
                p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                Return False
            End If

            'データ格納件数を取得
            intMaxRow = CInt(i)

            'スクロール範囲を設定
            If intMaxRow > intDispRow Then
                ' The scroll bar is set up only when rows outnumber slots, e.g. 20 rows with 13
                ' slots gives a range of 0 to 7, moving one row per step.
                ctlScrollBar.Visible = True
                ctlScrollBar.Maximum = intMaxRow - intDispRow
                ctlScrollBar.Minimum = 0
                ctlScrollBar.LargeChange = 1
                ctlScrollBar.SmallChange = 1
            End If

            Return True
        End With

    End Function

    ''' <summary>
    '''  入力項目を配列に格納する
    ''' </summary>
    ''' <param name="intIdex">格納する行番号(0:その行)</param>
    ''' <remarks></remarks>
    Private Sub LP_SaveToArray(Optional ByVal intIdex As Integer = 0)
        Dim i As Integer                '行オブジェクト数カウンタ
        Dim j As Long                   '行カウンタ


        ' Argument 7 is the select-all case; every other value copies the visible slots.
        Select Case intIdex
            Case (7)
                '全選択時
                For j = 1 To intMaxRow
                    ' Every data row takes slot 1's checked state, whatever its scroll position.
                    clcLine(j).wk_KAKUTEI = clcControl(1).ctl_KAKUTEI.Checked
                Next j

            Case Else
                i = 0
                'スクロール分を調整
                '表示行数を設定
                For j = intTopRow To intTopRow + intDispRow - 1
                    If j <= intMaxRow Then
                        i = i + 1
                        clcLine(j).wk_KAKUTEI = clcControl(i).ctl_KAKUTEI.Checked
                    Else
                        Exit For
                    End If
                Next j
        End Select
    End Sub

#End Region
End Class
