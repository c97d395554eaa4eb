' Drives a screen that lists grouped header rows from ITTDNH, filtered by the current chain and
' vendor, and lets the user confirm them or release their confirmation in bulk. OnLoad reads
' per-form settings, builds the base WHERE clause in strSQL_allWhere, wires the 13 display rows
' into clcControl and shows the key screen. The list button validates the key combos and fills
' clcLine with one entry per slip number; LP_SetDisplayStatus then switches to the data screen.
' Checkbox states flow back into clcLine through LP_SaveToArray before LP_UpdateProc runs. All of
' these methods share intMaxRow (rows read), intDispRow (rows on screen), intTopRow (first shown
' row) and FLG_CTL ("KEY" or "DATA").
Imports ITOPDP.ClsITOPD011
Imports ITZP
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09F
Imports System.Data.OleDb
Imports ITZP.ClsITZ09C

Partial Public Class ClsITOPD011
    Inherits System.Windows.Forms.Form

#Region "メソッド"

   ''' <summary>
   ''' Calls LP_SetControl before any display-state change, because the DATA branch of
   ''' LP_SetDisplayStatus and the toolbar handler both index clcControl.
   ''' </summary>
   Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
      Dim clcKoumoku As New Collection
      Dim rowsKOUMOKU() As DataRow = Nothing

      Dim intCnt As Integer

      ' Only when the config file loads are the form and label properties, the KOUMOKU column
      ' names and the start history entry applied. The WHERE clause and screen initialisation
      ' below run either way.
      If ITZ99Z.p_ITZ09E.GetConfFile(strSysID, strSysSubID) = True Then
         '確認メッセージ共通設定メソッドをコール
         With ITZ99Z.p_ITZ09E
            ' Form and label properties come from the config table named by strSysSubID. The five
            ' lblKoumoku captions set here are kept later, because LP_InitDataFrm skips controls
            ' with that name prefix.
            .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(strSysSubID))

            .SetCtlProp(Me.Name, lblKoumoku1, .p_dsFuncConf.Tables(strSysSubID))
            .SetCtlProp(Me.Name, lblKoumoku2, .p_dsFuncConf.Tables(strSysSubID))
            .SetCtlProp(Me.Name, lblKoumoku3, .p_dsFuncConf.Tables(strSysSubID))
            .SetCtlProp(Me.Name, lblKoumoku4, .p_dsFuncConf.Tables(strSysSubID))
            .SetCtlProp(Me.Name, lblKoumoku5, .p_dsFuncConf.Tables(strSysSubID))

            '各項目表示
            For intCnt = 1 To 7
               ' For n from 1 to 7, looks up key "KOUMOKUn". If a match is found, its first row's
               ' VALUE becomes strKOUMOKU(n), which LP_DataReadProc uses as a reader column name.
               ' If there is no match, strKOUMOKU(n) keeps whatever it held before.
               If .GetConfInfo("KOUMOKU", "KOUMOKU" & (intCnt), _
                   .p_dsFuncConf.Tables(strSysSubID), rowsKOUMOKU) = True Then

                  ' Only row 0 is used, so if a key appears more than once, the later rows are
                  ' ignored.
                  strKOUMOKU(intCnt) = rowsKOUMOKU(0).Item("VALUE")
               End If
            Next intCnt

         End With

         '履歴情報（処理開始時）をＯＰ履歴に書き込み
         ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

      End If

      'ユーザーコントロールの初期化

      strSQL_allWhere = " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
      ' The base filter limits rows to the logged-in chain and vendor codes. It requires a
      ' non-zero, non-null DNH_TNH_DT, a null DNH_SHS_DT and DNH_TEL_DT, and DNH_DEL_F = 0.
      ' LP_DataReadProc appends further AND conditions to it, so it must be built before any read.
      strSQL_allWhere &= "  AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
      strSQL_allWhere &= "  AND ITTDNH.DNH_TNH_DT <> 0 "
      strSQL_allWhere &= "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
      strSQL_allWhere &= "  AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
      strSQL_allWhere &= "  AND ITTDNH.DNH_TEL_DT IS NULL " & vbCrLf
      strSQL_allWhere &= "  AND ITTDNH.DNH_DEL_F = 0"

      ' Fills clcControl. The scrolling, checkbox and visibility code indexes it from 1 to
      ' intDispRow.
      Call LP_SetControl()

      '画面項目の初期化
      LP_InitKeyFrm()
      ' Clears the list area's texts so no values from earlier sit on screen before the first
      ' search.
      LP_InitDataFrm()

      'キー画面操作可
      FLG_CTL = "KEY"
      ' Starts on the key screen, with the list rows hidden and commit disabled.
      Call LP_SetDisplayStatus(FLG_CTL)

      Me.Refresh()

   End Sub

   Protected Overrides Sub OnClosing(ByVal e As ComponentModel.CancelEventArgs)

   End Sub
   '******************************************************************************
   '機能：画面を閉じたときの処理
   '
   '引数：
   '戻値：
   '
   '備考：
   '******************************************************************************
   Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
      '確認メッセージ共通設定のオブジェクトを破棄
      ITZ99Z.p_ITZ09E.DropConfData(strSysID, strSysSubID)

      '履歴情報（処理終了時）をＯＰ履歴に書き込み
      ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
   End Sub
   '******************************************************************************
   '機能：コントロール初期化メソッド
   '
   '引数：なし
   '戻値：なし
   '
   '機能説明：一覧部のコントロール配列を設定する
   '
   '備考：
   '******************************************************************************
   Private Sub LP_SetControl()
      '一覧部コントロール配列設定
      ReDim clcControl(intDispRow)
      ' Entry n groups the checkbox and labels whose names end in n. The ReDim above creates
      ' indexes 0 to intDispRow and leaves index 0 unused, so intDispRow must be at least 13 for
      ' these assignments to stay in bounds.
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
      ' Row 13 is the last row wired. Any row above intDispRow would have no controls for the
      ' display loops to use.
      clcControl(13).ctl_GEN_GAK = lblSumGenka13
   End Sub

   '******************************************************************************
   '機能：ツールバーのボタン押下処理
   '
   '引数：
   '戻値：
   '
   '機能説明：押下されたボタンに応じた処理を行う
   '
   '備考：
   '******************************************************************************
   Private Sub Button_Click(ByVal sender As System.Object, _
                   ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                   Handles ctlToolBer.ButtonClick, ctlToolBer_Exit.ButtonClick
      ' Dispatches on the sender's name first, then on the clicked button's index within
      ' ctlToolBer.
      Dim intSelectPoint As Integer
      Dim intCnt As Integer
      Dim blnCheck As Boolean
      Dim intToolbarIdx As Integer


      ' Counts the display rows that actually hold data, which is the smaller of rows read and
      ' rows on screen. For example, 5 rows read with 13 on screen gives 5, and 40 rows read gives
      ' 13.
      If intMaxRow < intDispRow Then
         intSelectPoint = intMaxRow
      Else
         intSelectPoint = intDispRow
      End If

      'ボタン判定
      Select Case CType(sender, Control).Name
         '終了ボタン
         Case "ctlToolBer_Exit"
            '未出荷確定済みのデータが存在した場合の処理
            If checkNoShipFixData() = False Then
               ' When checkNoShipFixData returns False, the form stays open.
               Exit Sub
            End If
            Me.Close()
            Exit Sub
         Case "ctlToolBer"
            ' The position in the Buttons collection selects the action: 0 returns, 1 lists, 2
            ' selects all and 3 commits. Other indexes do nothing.
            intToolbarIdx = ctlToolBer.Buttons.IndexOf(e.Button)
         Case Else
            Exit Sub
      End Select

      Select Case intToolbarIdx
         '却下ボタン
         Case 0
            'フォーム情報初期化
            FLG_CTL = "KEY"
            ' Return switches back to the key screen only. clcLine and the key combos keep their
            ' values until the next search or commit.
            Call LP_SetDisplayStatus(FLG_CTL)

         Case 1
            ' The read is attempted only when every key combo is filled. The screen changes to
            ' DATA only if the read found rows. LP_SetDisplayStatus runs before LP_SetDataFrm
            ' because it resets the scrollbar, sets intTopRow to 1 and unchecks the rows.
            If LP_DataCheckProc() = False Then
            Else
               If LP_DataReadProc() = True Then
                  FLG_CTL = "DATA"
                  Call LP_SetDisplayStatus(FLG_CTL)
                  Call LP_SetDataFrm()
               End If
            End If

         Case 2  '全行選択ボタン
            ' The button's pushed state after the click is the check value applied to every
            ' visible row.
            blnCheck = e.Button.Pushed
            ' Only the rows holding data are touched. Hidden rows beyond intSelectPoint keep their
            ' state.
            For intCnt = 1 To intSelectPoint
               clcControl(intCnt).ctl_KAKUTEI.Checked = blnCheck
            Next
            ' Passing 7 copies row 1's checkbox into every entry of clcLine, including rows
            ' scrolled out of view. This is valid because all visible boxes were just set to the
            ' same value.
            Call LP_SaveToArray(7)

         ' Before updating, the current page's checkboxes are saved into clcLine, so LP_UpdateProc
         ' sees the latest selections.
         Case 3
            ' コミットデータがある場合
            LP_SaveToArray()
            ' When confirmed data is listed, commit releases the confirmation, so a Yes/No prompt
            ' guards it. Answering No returns to the data screen unchanged.
            If optMikakutei.Checked = False Then
               If MsgBox("確定済データを解除しますが、よろしいですか？", MsgBoxStyle.YesNo, Me.Text) = _
                   MsgBoxResult.No Then
                  Exit Sub
               End If
            End If
            ' コミットデータ生成処理

            If LP_UpdateProc() = False Then
               ' Message 7 on failure. On success the message depends on the mode: confirmation
               ' when unconfirmed data was listed, release otherwise.
               ITZ99Z.p_ITZ09C.ShowMsgBox(7, , Me.Text)
            Else
               If optMikakutei.Checked = True Then
                  ITZ99Z.p_ITZ09C.ShowMsgBox(93, "入荷予定データの確定をしました", Me.Text)
               Else
                  ITZ99Z.p_ITZ09C.ShowMsgBox(93, "確定解除しました", Me.Text)
               End If
            End If
            ' Whatever the outcome, the key and data areas are reset and the screen goes back to
            ' KEY, so the list is always re-read after a commit.
            LP_InitKeyFrm()
            LP_InitDataFrm()
            'キー画面へ
            FLG_CTL = "KEY"
            Call LP_SetDisplayStatus(FLG_CTL)
      End Select

   End Sub

   '******************************************************************************
   '機能：画面項目の表示状態を設定する
   '
   '   ３：キー、データの画面表示状態を設定する
   '       キー画面操作：ドロップダウンリストボックスとチェックボックスによる選択のみ可能とする
   '　　　　　　　　　　　実行ボタン変更、クリアボタンのタイトル変更
   '       データ画面表示：次データの有無によるスクロールの状態を設定する
   '
   '引数：p_strFlg - 表示画面
   '                 'Key'   :   キー項目入力画面状態を設定する
   '                 'DATA'  :   データ表示画面状態を設定する
   ' 　　　　　　
   '
   '戻値：なし
   '
   '機能説明：
   '
   '備考：
   '******************************************************************************
   Private Sub LP_SetDisplayStatus(ByVal strFlg As String)
      ' In KEY the conditions are enabled and the list is hidden. In DATA the conditions are
      ' locked and the filled rows are shown. Any other value leaves the screen unchanged.
      Dim ctl As Control
      Dim row As DataRow
      Dim intCnt As Integer
      Dim intLoop1 As Integer
      Dim intSelectPoint As Integer

      Select Case strFlg
         Case "KEY"
            '主な条件、作業領域
            grpDateSelect.Enabled = True
            grpDataSelect.Enabled = True
            ' Select-all is released and disabled, and commit is disabled, so only a new search
            ' can lead to a commit.
            tbbAllSelect.Pushed = False
            tbbAllSelect.Enabled = False
            tbbCommit.Enabled = False
            tbbExit.Enabled = True
            tbbItiran.Enabled = True
            tbbRtn.Enabled = True

            '一覧部コントロール
            grpHosoku.Enabled = False
            For Each ctl In grpItiran.Controls
               ' Controls at Top 16 inside grpItiran form the title row and stay visible. Every
               ' other control in the group, including all data rows, is hidden.
               If ctl.Top <> 16 Then  'タイトル行は残す
                  ctl.Visible = False
               End If
            Next ctl

            grpDateSelect.Enabled = True
            ' Resets cboUnso to its first item, so it must hold at least one item when KEY is
            ' entered. txtSouHako goes back to 0.
            cboUnso.SelectedIndex = 0
            txtSouHako.ValueText = 0
         Case "DATA"
            '主な条件、作業領域
            grpDateSelect.Enabled = False
            grpHosoku.Enabled = True
            grpDataSelect.Enabled = False
            tbbAllSelect.Enabled = True
            tbbCommit.Enabled = True
            ' The commit caption follows the search mode. "確定" confirms unconfirmed data, and "解除"
            ' releases confirmed data.
            If optMikakutei.Checked = True Then
               tbbCommit.Text = "確定"
            Else
               tbbCommit.Text = "解除"
            End If
            tbbExit.Enabled = True
            ' The list button is disabled, so another search needs a return to KEY first.
            tbbItiran.Enabled = False
            tbbRtn.Enabled = True

            '一覧部コントロール
            ctlScrollBar.Value = 0
            intTopRow = 1
            If intMaxRow < intDispRow Then
               intSelectPoint = intMaxRow
            Else
               intSelectPoint = intDispRow
            End If

            ' Filled rows are shown unchecked. With 5 rows read, rows 1 to 5 appear here and rows
            ' 6 to 13 are hidden by the next loop.
            For intLoop1 = 1 To intSelectPoint
               clcControl(intLoop1).ctl_KAKUTEI.Checked = False
               clcControl(intLoop1).ctl_KAKUTEI.Visible = True
               clcControl(intLoop1).ctl_NOU_DT.Visible = True
               clcControl(intLoop1).ctl_DEN_NO.Visible = True
               clcControl(intLoop1).ctl_SYA_CD.Visible = True
               clcControl(intLoop1).ctl_MSE_CD.Visible = True
               clcControl(intLoop1).ctl_MSE_NM.Visible = True
               clcControl(intLoop1).ctl_SU.Visible = True
               clcControl(intLoop1).ctl_GEN_GAK.Visible = True

            Next intLoop1
            ' When intMaxRow is at least intDispRow, this range is empty and nothing is hidden.
            For intLoop1 = intSelectPoint + 1 To intDispRow
               clcControl(intLoop1).ctl_KAKUTEI.Visible = False
               clcControl(intLoop1).ctl_NOU_DT.Visible = False
               clcControl(intLoop1).ctl_DEN_NO.Visible = False
               clcControl(intLoop1).ctl_SYA_CD.Visible = False
               clcControl(intLoop1).ctl_MSE_CD.Visible = False
               clcControl(intLoop1).ctl_MSE_NM.Visible = False
               clcControl(intLoop1).ctl_SU.Visible = False
               clcControl(intLoop1).ctl_GEN_GAK.Visible = False
            Next intLoop1
      End Select

   End Sub

   '******************************************************************************
   '機能：画面項目の初期化処理
   '     　(キー項目)コンボボックスの取得
   '　　　　　　　　　　　　  デフォルト値設定
   '引数：なし
   '
   '戻値：なし
   '
   '機能説明：
   '
   '備考：
   '******************************************************************************
   Private Sub LP_InitKeyFrm()

      ' cboMakerCD defaults to index 1, so that combo needs at least two items by this point. The
      ' search mode defaults to unconfirmed data.
      Call LPblnSetcboDate()
      cboMakerCD.SelectedIndex = 1
      optMikakutei.Checked = True
   End Sub
   '******************************************************************************
   '機能：データ画面項目の初期化
   '
   '引数：なし
   '
   '戻値：なし
   '
   '機能説明：
   '
   '備考：
   '******************************************************************************
   Private Sub LP_InitDataFrm()
      ' Only controls directly inside grpItiran are visited, which includes the checkboxes' Text.
      Dim ctl As Control

      'データエリア上のすべてのコントロールに対し
      For Each ctl In grpItiran.Controls
         '　「合計値情報」ラベル以外のデータをクリアする
         If Mid(ctl.Name, 1, 10) <> "lblKoumoku" Then
            ' The first 10 characters of the name decide the case, so any control whose name
            ' starts with "lblKoumoku" keeps its caption.
            ctl.Text = ""
         End If
      Next ctl

   End Sub

   '******************************************************************************
   '機能：入力項目チェックする
   '
   '引数：なし
   '
   '戻値：functionの戻り値	- True  - 入力エラーなし
   '                          False - 入力エラー有
   '
   '機能説明：入力エラーならコントロールに
   '          エラーメッセージを設定しError収集コレクションに追加する

   '
   '備考：
   '******************************************************************************
   Private Function LP_DataCheckProc()
      ' Clears old error marks on all six combos first, so earlier errors do not linger. Each
      ' combo that is blank after Trim gets its message in Tag and is added to clcErr. SetCtlError
      ' then marks them all at once.
      Dim clcErr As New Collection      'エラーコントロール収集用

      'エラーコントロール初期化
      ITZ99Z.p_ITZ09C.ReleaseCtlError(cboMakerCD)
      ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNohinDate)
      ITZ99Z.p_ITZ09C.ReleaseCtlError(cboMse)
      ITZ99Z.p_ITZ09C.ReleaseCtlError(CboNouTM)
      ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyuDt)
      ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNioro)

      'メーカーコード
      If Trim(cboMakerCD.Text) = String.Empty Then
         cboMakerCD.Tag = "メーカー識別コードを選択してください"
         clcErr.Add(cboMakerCD)
      End If
      '納品予定コード
      If Trim(cboNohinDate.Text) = String.Empty Then
         cboNohinDate.Tag = "納品予定日を選択してください"
         clcErr.Add(cboNohinDate)
      End If
      '店コード
      If Trim(cboMse.Text) = String.Empty Then
         cboMse.Tag = "店コードを選択してください"
         clcErr.Add(cboMse)
      End If
      '納品予定時刻
      If Trim(CboNouTM.Text) = String.Empty Then
         CboNouTM.Tag = "納品予定時刻を選択してください"
         clcErr.Add(CboNouTM)
      End If
      '出荷日
      If Trim(cboSyuDt.Text) = String.Empty Then
         cboSyuDt.Tag = "出荷日を選択してください"
         clcErr.Add(cboSyuDt)
      End If
      '荷降場所コード
      If Trim(cboNioro.Text) = String.Empty Then
         cboNioro.Tag = "荷降場所コードを選択してください"
         clcErr.Add(cboNioro)
      End If

      'エラー指示処理
      ITZ99Z.p_ITZ09C.SetCtlError(clcErr)
      ' Returns True only when none of the six combos is blank.
      If clcErr.Count = 0 Then
         LP_DataCheckProc = True
      Else
         LP_DataCheckProc = False
      End If

   End Function

   '******************************************************************************
   '機能：データを読み込む処理
   '
   '引数：なし
   '戻値：fanctionの戻り値	- True  - 読み込み成功
   '                          False - 読み込み失敗
   '機能説明：入力条件に従い、ヘッダーデータの読み込みを行う
   '
   '備考：
   '******************************************************************************
   Private Function LP_DataReadProc() As Boolean
      'ファンクション戻り値のデフォルトセット
      LP_DataReadProc = False

      'コントロール配列変数初期化
      ReDim clcLine(0)

      'SQL文編集処理
      Dim strSQL As String = ""
      ' Produces one row per group of DNH_DEN_NO, DNH_MSE_CD, DNH_TRI_CD and DNH_SYA_CD. MAX picks
      ' a single value for each header column, and SUM totals the joined ITTDNM detail rows.
      strSQL = "SELECT " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_TNH_DT) as NOU, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_DEN_NO) as DEN, " & vbCrLf
      ' Cuts an eight-digit yyyyMMdd value into parts and joins them with slashes, giving
      ' yyyy/MM/dd.
      strSQL &= " Mid(MAX(ITTDNH.DNH_TNH_DT),1,4) & '/' &" & vbCrLf
      strSQL &= " Mid(MAX(ITTDNH.DNH_TNH_DT),5,2) & '/' &" & vbCrLf
      strSQL &= " Mid(MAX(ITTDNH.DNH_TNH_DT),7,2) as NOU_DT, " & vbCrLf
      strSQL &= " Format(MAX(ITTDNH.DNH_RCV_DT),'yyyy/mm/dd')as RCV_DT, " & vbCrLf
      strSQL &= " ITTDNH.DNH_DEN_NO as DEN_NO, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_MSE_CD) as MSE_CD, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_MSE_NM) as MSE_NM, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_GRP_CD) as GRP_CD, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_DAT_KBN) as DAT_KBN, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_BUN_CD) as BUN_CD, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_DEN_KBN) as DEN_KBN, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_BIN) as BIN, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_URI_KBN) as URI_KBN, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_BIKO) as DNH_BIKO, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_FIL_CHR1) as FIL_CHR1, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_FIL_CHR2) as FIL_CHR2, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_FIL_CHR3) as FIL_CHR3, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_FIL_CHR4) as FIL_CHR4, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_FIL_CHR5) as FIL_CHR5, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_FIL_NUM1) as FIL_NUM1, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_FIL_NUM2) as FIL_NUM2, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_FIL_NUM3) as FIL_NUM3, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_FIL_NUM4) as FIL_NUM4, " & vbCrLf
      strSQL &= " MAX(ITTDNH.DNH_FIL_NUM5) as FIL_NUM5, " & vbCrLf
      ' Totals come back as formatted text with thousands separators. SUM_SU keeps one decimal
      ' place, and the amounts have none.
      strSQL &= " (Format(SUM(DNM_SU),'#,##0.0')) as SUM_SU, " & vbCrLf
      strSQL &= " (Format(SUM(DNM_GEN_GAK),'###,##0')) as SUM_GEN_GAK, " & vbCrLf
      strSQL &= " (Format(SUM(DNM_BAI_GAK),'#,##0')) as SUM_BAI_GAK " & vbCrLf
      ' Header and detail rows are matched on vendor, store, chain, slip number, slip branch and
      ' delivery date. Because this is a LEFT JOIN, headers without details still appear.
      strSQL &= " FROM ITTDNH LEFT JOIN ITTDNM ON" & vbCrLf
      strSQL &= " (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
      strSQL &= " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
      strSQL &= " AND (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD)" & vbCrLf
      strSQL &= " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO)  " & vbCrLf
      strSQL &= " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
      strSQL &= " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
      ' Adds the base WHERE from OnLoad. Every condition below starts with AND, so it depends on
      ' that clause.
      strSQL &= strSQL_allWhere

      'GR権限追加 2015/06/05 Start---------------------------------

      If Me.cboMakerCD.Text = "指定なし" Then
         ' "指定なし" matches an empty DNH_FIL_CHR2. Any other text must match exactly, with single
         ' quotes doubled.
         strSQL &= " AND ITTDNH.DNH_FIL_CHR2 = '' " & vbCrLf
      Else
         strSQL &= " AND ITTDNH.DNH_FIL_CHR2 = '" & Me.cboMakerCD.Text.Replace("'", "''") & "'" & vbCrLf
      End If
      'GR権限追加 2015/06/05 End-----------------------------------
      strSQL &= " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNohinDate.Text), "yyyyMMdd") & vbCrLf
      ' The date filter above turns the combo text into a yyyyMMdd number through CDate, which
      ' throws on text that is not a date. The store code is the text before the first ":", so
      ' "0123:Name" gives 0123.
      strSQL &= " AND ITTDNH.DNH_MSE_CD = '" & cboMse.Text.Split(":")(0).Replace("'", "''") & "' " & vbCrLf
      ' The default text c_strNohinDtDef matches 0. Otherwise colons are removed and Val takes the
      ' number, so "09:30" becomes 930.
      If CboNouTM.Text = c_strNohinDtDef Then
         strSQL &= " AND ITTDNH.DNH_FIL_NUM1 = 0 " & vbCrLf
      Else
         strSQL &= " AND ITTDNH.DNH_FIL_NUM1 = " & Val(CboNouTM.Text.Replace(":", "")) & vbCrLf
      End If
      ' The ship-date combo follows the same rule. Slashes are removed before Val, turning
      ' yyyy/MM/dd into a yyyyMMdd number.
      If cboSyuDt.Text = c_strNohinDtDef Then
         strSQL &= " AND ITTDNH.DNH_FIL_NUM4 = 0 " & vbCrLf
      Else
         strSQL &= " AND ITTDNH.DNH_FIL_NUM4 = " & Val(cboSyuDt.Text.Replace("/", "")) & vbCrLf
      End If
      'EDIT 2011/10/07  荷降場所コード未入力の場合、''ｏｒ　ｎｕｌｌ　で検索する
      If cboNioro.Text = c_strNohinDtDef Then
         ' With no unloading place chosen, both an empty string and NULL match.
         strSQL &= " AND (ITTDNH.DNH_FIL_CHR4 = '' OR ITTDNH.DNH_FIL_CHR4 IS NULL )" & vbCrLf
      Else
         strSQL &= " AND ITTDNH.DNH_FIL_CHR4 = '" & cboNioro.Text.Replace("'", "''") & "' " & vbCrLf
      End If

      ' This condition separates the two modes. Confirmed mode requires DNH_SHK_DT to be set, and
      ' unconfirmed mode requires it to be NULL.
      If optKakutei.Checked = True Then
         strSQL &= " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
      Else
         strSQL &= " AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
      End If

      ' Sorting by slip number fixes the order of clcLine and therefore of the display rows.
      strSQL &= " GROUP BY ITTDNH.DNH_DEN_NO,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_TRI_CD,DNH_SYA_CD" & vbCrLf
      strSQL &= " ORDER BY ITTDNH.DNH_DEN_NO"

      With ITZ99Z.p_ITZ09D
         ' If the reader fails to open, the function returns False with clcLine holding only index
         ' 0.
         If .OpenReader(.p_oleRdr, strSQL) = False Then
            LP_DataReadProc = False

            Exit Function
         End If

         Dim lngCnt As Long = 0

         ' Each row grows clcLine by one, keeping the earlier entries. Data runs from index 1 to
         ' lngCnt, and index 0 stays unused.
         Do Until .p_oleRdr.Read() = False

            'さらなる格納領域の追加
            lngCnt += 1
            ReDim Preserve clcLine(lngCnt)

            '内部コントロール配列への格納
            clcLine(lngCnt).wk_KAKUTEI = False
            ' Columns 1 to 4, TMP1 and TMP2 are read by the names configured in strKOUMOKU. Column
            ' 5 always reads SUM_GEN_GAK.
            clcLine(lngCnt).wk_KOUMOKU1 = .GetString(.p_oleRdr, strKOUMOKU(1))
            clcLine(lngCnt).wk_KOUMOKU2 = .GetString(.p_oleRdr, strKOUMOKU(2))
            clcLine(lngCnt).wk_KOUMOKU3 = .GetString(.p_oleRdr, strKOUMOKU(3))
            clcLine(lngCnt).wk_KOUMOKU4 = .GetString(.p_oleRdr, strKOUMOKU(4))
            clcLine(lngCnt).wk_KOUMOKU5 = .GetString(.p_oleRdr, "SUM_GEN_GAK")
            clcLine(lngCnt).wk_DEN_NO = .GetString(.p_oleRdr, "DEN")
            clcLine(lngCnt).wk_NOU_DT = .GetString(.p_oleRdr, "NOU")
            clcLine(lngCnt).wk_MSE_CD = .GetString(.p_oleRdr, "MSE_CD")
            clcLine(lngCnt).wk_MSE_NM = .GetString(.p_oleRdr, "MSE_NM")
            clcLine(lngCnt).wk_TMP1 = .GetString(.p_oleRdr, strKOUMOKU(6))
            clcLine(lngCnt).wk_TMP2 = .GetString(.p_oleRdr, strKOUMOKU(7))

         Loop
         ' The shared reader is closed and cleared before the row count is checked, so it is never
         ' left open on the way out.
         .p_oleRdr.Close()
         .p_oleRdr = Nothing

         'データが存在しない場合
         If lngCnt = 0 Then
            ' With no rows, message 10 is shown and False is returned from the default set at the
            ' top, so the screen stays on KEY.
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
            Exit Function
         End If

         ' The scrollbar appears only when rows exceed the display. Its range is 0 to intMaxRow -
         ' intDispRow, moving one row per step; for example, 20 rows with 13 on screen gives 0 to
         ' 7.
         intMaxRow = lngCnt
         If intMaxRow > intDispRow Then
            ctlScrollBar.Visible = True
            ctlScrollBar.Maximum = intMaxRow - intDispRow
            ctlScrollBar.Minimum = 0
            ctlScrollBar.LargeChange = 1
            ctlScrollBar.SmallChange = 1
         End If

         '全く問題なくここに到達したらTrueをセット
         LP_DataReadProc = True

      End With
   End Function

   '******************************************************************************
   '機能：すべての明細データの保持フィールドを更新する
   '
   '引数：なし
   '
   '戻値：なし
   '
   '機能説明：
   '
   '備考：
   '******************************************************************************
   Private Sub LP_SaveToArray(Optional ByVal intIdex As Integer = 0)
      ' Copies the checkbox states into clcLine so that selections survive scrolling and reach the
      ' update.
      Dim intLine As Integer
      Dim intRowCount As Long
      Dim intCount As Long

      ' Mode 7 is used right after select-all has set every visible box to the same value.
      If intIdex = 7 Then
         For intRowCount = 1 To intMaxRow
            clcLine(intRowCount).wk_KAKUTEI = clcControl(1).ctl_KAKUTEI.Checked
         Next intRowCount
         Exit Sub
      End If
      intLine = 0

      For intCount = intTopRow To intTopRow + intDispRow - 1
         ' The loop stops past the last row read, so clcLine is never indexed beyond intMaxRow.
         If intCount > intMaxRow Then
            Exit For
         End If
         intLine = intLine + 1
         clcLine(intCount).wk_KAKUTEI = clcControl(intLine).ctl_KAKUTEI.Checked

      Next intCount

   End Sub

#End Region

End Class
