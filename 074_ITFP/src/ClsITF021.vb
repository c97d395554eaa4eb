' Settings form that fills its controls from two configuration tables and the ITMSAI
' slip-numbering row, checks them, and writes them back. OnLoad fills the controls, fixes strNow
' and logs the start. The toolbar save runs these steps in order: check, confirmation, XML save,
' ITMSAI update or insert, then the Startup shortcut. The submit button runs the same check, backs
' up the mdb folder, turns the two retention terms into cutoff strings and hands them with strNow
' to ClsITF022.SubmitDelete. The strFormat field is shared by LP_ReadSAI and the Leave handlers
' that refresh the formatted preview boxes.
Option Explicit On

Imports ITZP
Imports ITBP
Imports ITOP
Imports ITYP
Imports System.Data.OleDb


''' <summary>
''' This settings form reads quateRen.xml, sysconf.xml and the ITMSAI row for the current chain and
''' vendor, and manages the scheduler's Startup-folder shortcut.
''' </summary>
Public Class ClsITF021

  '******************************
  '  定数定義
  '******************************
  Private Const c_strKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
  Private Const c_strName As String = "SelsaLia"
  ''' <summary>
  ''' Path of the executable started by btnShell, resolved against Application.StartupPath.
  ''' </summary>
  Private Const c_strPE As String = "..\bin2\SelsaLia.exe"
  ''' <summary>
  ''' File name of the shortcut that LPblnReadReg looks for and LPblnWriteReg places in the current
  ''' user's Startup folder.
  ''' </summary>
  Private Const c_SELSALIA_S As String = "SelsaLia.lnk"
  ''' <summary>
  ''' Source shortcut copied into the Startup folder when chkStartup is checked, relative to
  ''' Application.StartupPath.
  ''' </summary>
  Private Const c_strWK As String = "..\wk\SelsaLia.lnk"

  '******************************
  '  メンバー変数 定義
  '******************************
  'クラス
  Public ITZ99Z As ITZP.ClsITZ99Z
  Public ITF099 As ClsITF099

  ''' <summary>
  ''' Cutoff moment for data retention, set by cmd_Submit_Click as now minus numDATA_TERM months.
  ''' </summary>
  Private datDataSave As DateTime
  ''' <summary>
  ''' Cutoff moment for log retention, now minus numLOG_TERM in the unit picked in cmbLOG_TANI.
  ''' </summary>
  Private datLogSave As DateTime
  ''' <summary>
  ''' Text form of datDataSave, handed to ClsITF022 through its strDataSave field.
  ''' </summary>
  Private strDataSave As String
  Private strLogSave As String
  ''' <summary>
  ''' Pattern for the slip number previews, taken from txtDEN_FMT or, when ITMSAI has no row, set to
  ''' a nine-zero pattern.
  ''' </summary>
  Private strFormat As String
  ''' <summary>
  ''' Timestamp text fixed once in OnLoad; LP_DataCheckProc uses its first four characters as the
  ''' system year and cmd_Submit_Click passes it to SubmitDelete.
  ''' </summary>
  Private strNow As String


  ''' <summary>
  ''' Designer path: creates fresh instances of both helper objects.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    'この呼び出しは、Windows フォーム デザイナで必要です。
    InitializeComponent()

    'InitializeComponent() 呼び出しの後で初期化を追加します。
    ITZ99Z = New ClsITZ99Z
    ITF099 = New ClsITF099
  End Sub


  ''' <summary>
  ''' Uses the caller's instances instead of creating new ones.
  ''' </summary>
  Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
    MyBase.New()

    'この呼び出しは、Windows フォーム デザイナで必要です。
    InitializeComponent()

    'InitializeComponent() 呼び出しの後で初期化を追加します。
    ITZ99Z = paraITZ99Z
    ITF099 = paraITF099
  End Sub

#Region "イベントプロシージャー"

  'フォーム Onload
  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    Dim drData() As DataRow

    MyBase.OnLoad(e)

    ' All configuration reads go through p_ITZ09E. If GetConfFile fails, OnLoad returns at once,
    ' so no control is filled, strNow stays unset and no start entry is logged.
    With ITZ99Z.p_ITZ09E

      '初期処理
      If Not .GetConfFile("ITFP", "ITF02") Then Exit Sub

      '画面プロパティ読込（機能定義プロパティ設定）
      .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ITF02"))

      '保有期間
      If .GetConfInfo("DATATERM", "TRICD", .p_dsSysConf.Tables(0), drData) Then
        ' The three-key form of GetConfInfo matches Kubun and Key1 in the sysconf table. The value
        ' is shown without a range check, which LP_DataCheckProc applies on save.
        Me.numDATA_TERM.Text = CStr(drData(0)("VALUE"))
      End If

      '商品マスタ自動登録
      If .GetConfInfo("AUTOREGIST", "INSERT", .p_dsSysConf.Tables(0), drData) Then
        ' LP_DataSaveProc writes the Boolean Checked values back into these same rows, and CBool
        ' turns them back here.
        Me.chkInsert.Checked = CBool(drData(0)("VALUE"))
      End If

      If .GetConfInfo("AUTOREGIST", "UPDATE", .p_dsSysConf.Tables(0), drData) Then
        Me.chkUpdate.Checked = CBool(drData(0)("VALUE"))
      End If

      '動作条件
      If .GetConfInfo("LOGTERM", .p_dsiTeranConf.Tables(0), drData) Then
        ' The two-key form of GetConfInfo looks up by Kubun alone in the quateRen table.
        Me.numLOG_TERM.Text = CStr(drData(0)("VALUE"))
      End If

      If .GetConfInfo("LOGTANI", .p_dsiTeranConf.Tables(0), drData) Then
        Me.cmbLOG_TANI.Text = CStr(drData(0)("VALUE"))
      End If

      If .GetConfInfo("GENGOUYEAR", .p_dsiTeranConf.Tables(0), drData) Then
        ' Checked on save against 1980 and the system year taken from strNow.
        Me.numGEN_YEAR.Text = CStr(drData(0)("VALUE"))
      End If

      If .GetConfInfo("INFODISP", .p_dsiTeranConf.Tables(0), drData) Then
        ' Only the exact text FALSE selects index 1, and any other stored value selects index 0. A
        ' missing INFODISP row leaves the combo as the designer set it.
        If drData(0)("VALUE") = "FALSE" Then
          Me.cmbINFO_Disp.SelectedIndex = 1
        Else
          '規定値は"する"
          Me.cmbINFO_Disp.SelectedIndex = 0
        End If
      End If

    End With
    '規定画面項目設定
    Call LP_SetDisplayStatus()

    '初期データセット
    Call LP_ReadSAI(0)

    '初期データセット
    LPblnReadReg()

    ' Print and preview are hidden. Only the exit bar and the button at index 1 of ctlToolBar are
    ' handled.
    tbbHome.Visible = False
    tbbPrint.Visible = False
    tbbPreview.Visible = False


    ' A year shorter than four digits is passed through GetSeireki and EditDateSrash with the
    ' quateRen table. LP_DataCheckProc takes the first four characters of strNow as the system year,
    ' and SubmitDelete receives strNow.
    If Format(Now, "yyyy").Length < 4 Then
      strNow = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))) & " " & Format(Now, "HH:mm:ss")
    Else
      ' With a four-digit year the text starts with the year, so Mid(strNow, 1, 4) in
      ' LP_DataCheckProc yields it.
      strNow = Format(Now, "yyyy/MM/dd HH:mm:ss")
    End If

    ' Repaints once all controls are filled, before the start entry is logged.
    Me.Refresh()

    'ログ出力
    ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                ITZ99Z.p_strChainCD, _
                                ITZ99Z.p_strChainNM, _
                                ITZ99Z.p_strVenderCD, _
                                ITZ99Z.p_strVenderNM, _
                                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

  End Sub

  'フォーム クロージング
  Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
  End Sub

  'フォーム クローズド
  Protected Overrides Sub OnClosed(ByVal e As EventArgs)

    '他モジュール破棄
    ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF02")
    ' Calls DropConfData for the ITF02 screen set and for the set keyed by this class name, before
    ' the end entry is written.
    ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITFP", "CLSITF021")

    'ログ出力
    ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                ITZ99Z.p_strChainCD, _
                                ITZ99Z.p_strChainNM, _
                                ITZ99Z.p_strVenderCD, _
                                ITZ99Z.p_strVenderNM, _
                                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
  End Sub


  Private Sub LP_SetDisplayStatus()
    ' The three formatted preview boxes are display only. LP_ReadSAI and the Leave handlers fill
    ' them from the number boxes and txtDEN_FMT.
    Me.txtFmtDEN_MIN.Enabled = False
    Me.txtFmtDEN_MAX.Enabled = False
    Me.txtFmtDEN_NO.Enabled = False
  End Sub

  '/*-------------------------------------------------------------------------*/
  'プロシージャーコード
  '/*-------------------------------------------------------------------------*/
  '
  '　【関数名】　　ctlToolBar_ButtonClick
  '　【機能概要】　ツールバー処理
  '　【特記事項】　特になし
  '
  Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
    Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

    ' Two toolbars share this handler, so the sender's control name tells them apart.
    Select Case CType(sender, System.Windows.Forms.Control).Name
      Case "ctlToolBar_Exit"
        ' Closing the form runs OnClosed, which writes the end log entry.
        Me.Close()

      Case "ctlToolBar"
        ' Only index 1 acts. A failed check, a No answer or a failed XML save stops the run before
        ' ITMSAI and the shortcut are touched.
        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
          Case 1
            If LP_DataCheckProc() Then
              If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を保存します。宜しいですか", Me.Text) = MsgBoxResult.Yes Then
                If LP_DataSaveProc() Then
                  '更新処理後データの再セット
                  Call LP_ReadSAI(1)
                  LPblnWriteReg()
                End If
              End If
            End If
        End Select
    End Select

  End Sub

  '/*-------------------------------------------------------------------------*/
  Private Function LP_DataCheckProc() As Boolean
    '/*-------------------------------------------------------------------------*/
    'プロシージャーコード
    '関数名  ：LP_DataCheckProc
    '機能概要：エラーチェックを実行
    '返り値  ：エラー発生時False返却
    '備考    ：
    '/*-------------------------------------------------------------------------*/
    Dim clsErr As New Collection
    ' Tab to show for slip number errors: 0 when the first-tab checks already failed, so those
    ' errors stay in view, otherwise 1.
    Dim i As Integer = 0

    ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.numDATA_TERM)
    ' A blank entry becomes 0 before conversion, so an empty box passes as 0 and is saved as 0.
    If Trim(Me.numDATA_TERM.Text) = String.Empty Then
      Me.numDATA_TERM.Text = CStr(0)
    End If
    ' Accepts 0 to 30 inclusive. On error the message goes into Tag and the control is collected
    ' for SetCtlError.
    If 0 <= CInt(Me.numDATA_TERM.Text) And CInt(Me.numDATA_TERM.Text) <= 30 Then
      '正常
    Else
      Me.numDATA_TERM.Tag = "0以上30以下を設定して下さい：保有期間"
      clsErr.Add(Me.numDATA_TERM)
      Me.ctlTab.SelectedIndex = 0
    End If

    ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.numGEN_YEAR)
    If Trim(Me.numGEN_YEAR.Text) = String.Empty Then
      Me.numGEN_YEAR.Text = CStr(0)
    End If
    ' The lower bound is compared as a number. The upper bound is the first four characters of
    ' strNow set in OnLoad, so this check relies on OnLoad having run.
    If 1980 <= CDbl(Me.numGEN_YEAR.Text) And Me.numGEN_YEAR.Text <= Mid(CStr(strNow), 1, 4) Then
      '正常
    Else
      Me.numGEN_YEAR.Tag = "1980以上システム年以下を設定して下さい：元号変換年"
      clsErr.Add(Me.numGEN_YEAR)
      Me.ctlTab.SelectedIndex = 0
    End If

    ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.numLOG_TERM)
    If Trim(Me.numLOG_TERM.Text) = String.Empty Then
      Me.numLOG_TERM.Text = CStr(0)
    End If
    ' Allows 0 to 99 inclusive, whatever unit cmbLOG_TANI holds.
    If 0 <= CInt(Me.numLOG_TERM.Text) And CInt(Me.numLOG_TERM.Text) <= 99 Then
      '正常
    Else
      Me.numLOG_TERM.Tag = "0以上99以下を設定して下さい：ログ保有期間"
      clsErr.Add(Me.numLOG_TERM)
      Me.ctlTab.SelectedIndex = 0
    End If


    ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cmbLOG_TANI)
    ' Only emptiness is checked here. cmd_Submit_Click reads the selected index again to pick the
    ' unit.
    If Me.cmbLOG_TANI.Text = String.Empty Then
      Me.cmbLOG_TANI.Tag = "必須入力です：ログ情報の保有期間単位"
      clsErr.Add(Me.cmbLOG_TANI)
      Me.ctlTab.SelectedIndex = 0
    End If

    ' Fixed before the slip checks add to clsErr, so only first-tab errors decide which tab is
    ' shown.
    If clsErr.Count > 0 Then
      i = 0
    Else
      i = 1
    End If

    ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.numDEN_MIN)
    If Me.numDEN_MIN.Text = String.Empty Then
      Me.numDEN_MIN.Text = CStr(0)
    End If
    If Me.numDEN_MAX.Text = String.Empty Then
      Me.numDEN_MAX.Text = CStr(0)
    End If
    If Me.numNextDEN_NO.Text = String.Empty Then
      Me.numNextDEN_NO.Text = CStr(0)
    End If
    ' Only the first minimum error that applies is recorded, and next below minimum takes priority
    ' over maximum below minimum. The maximum check after it is separate, so one entry can flag
    ' both boxes. Example: min 100, max 50, next 120 flags the min box for max below min and the
    ' max box for next above max.
    If Me.numNextDEN_NO.ValueText < Me.numDEN_MIN.ValueText Then
      Me.numDEN_MIN.Tag = "整合性に誤りがあります：最小値・次回伝票番号"
      clsErr.Add(Me.numDEN_MIN)
      Me.ctlTab.SelectedIndex = i
    ElseIf Me.numDEN_MAX.ValueText < Me.numDEN_MIN.ValueText Then
      Me.numDEN_MIN.Tag = "整合性に誤りがあります：最小値・最大値"
      clsErr.Add(Me.numDEN_MIN)
      Me.ctlTab.SelectedIndex = i
    End If

    ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.numDEN_MAX)
    If Me.numNextDEN_NO.ValueText > Me.numDEN_MAX.ValueText Then
      Me.numDEN_MAX.Tag = "整合性に誤りがあります：最大値・次回採番番号"
      clsErr.Add(Me.numDEN_MAX)
      Me.ctlTab.SelectedIndex = i
    End If

    ' SetCtlError receives all collected controls at once. The result is True only when none was
    ' collected.
    ITZ99Z.p_ITZ09C.SetCtlError(clsErr)
    If clsErr.Count = 0 Then
      Return True
    Else
      Return False
    End If

  End Function

  '/*-------------------------------------------------------------------------*/
  Private Function LP_DataSaveProc() As Boolean
    '/*-------------------------------------------------------------------------*/
    'プロシージャーコード
    '関数名  ：LP_DataSaveProc
    '機能概要：設定ファイルの保存を実行
    '返り値  ：保存失敗時False返却
    '備考    ：
    '/*-------------------------------------------------------------------------*/
    Dim strFILE As String
    Dim i As Integer
    Dim Flg_exist As Boolean = False

    'quateRen.xmlの更新
    With ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)
      ' Rows are matched by Kubun. If a LOGTERM, LOGTANI or GENGOUYEAR row is missing it is not
      ' added, so that value is not stored.
      For i = 0 To .Rows.Count - 1

        Select Case .Rows(i)("Kubun")
          Case "LOGTERM"
            .Rows(i)("Value") = numLOG_TERM.Text
          Case "LOGTANI"
            .Rows(i)("Value") = cmbLOG_TANI.Text
          Case "GENGOUYEAR"
            .Rows(i)("Value") = numGEN_YEAR.Text
          Case "INFODISP"
            If Me.cmbINFO_Disp.SelectedIndex = 1 Then
              .Rows(i)("Value") = "FALSE"
            Else
              .Rows(i)("Value") = "TRUE"
            End If
            Flg_exist = True
        End Select
      Next

      ' A missing INFODISP row is added only when index 1 is selected, with FALSE. With index 0
      ' the table stays without it.
      If Flg_exist = False Then
        If Me.cmbINFO_Disp.SelectedIndex = 1 Then
          Dim NEWROW As DataRow
          NEWROW = .NewRow
          NEWROW("Kubun") = "INFODISP"
          NEWROW("Value") = "FALSE"
          .Rows.Add(NEWROW)
        End If
      End If

    End With
    ' quateRen.xml sits directly under p_strXMLPath, while sysconf.xml below is saved in a
    ' subfolder named by p_strChainID.
    strFILE = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, "quateRen.xml")
    ' quateRen.xml is written before sysconf.xml. If the second write fails, the first file has
    ' already changed on disk.
    If ITZ99Z.p_ITZ09E.WriteConfXML(strFILE, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)) = False Then
      ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイルが保存できません", Me.Text)
      Return False
    End If

    'sysconf.xmlの更新
    With ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0)
      For i = 0 To .Rows.Count - 1
        ' Matches both Kubun and Key1, the same pairs OnLoad read. A row that does not exist is
        ' not created.
        If .Rows(i)("Kubun") = "DATATERM" And .Rows(i)("Key1") = "TRICD" Then
          .Rows(i)("Value") = numDATA_TERM.Text
        End If
        If .Rows(i)("Kubun") = "AUTOREGIST" And .Rows(i)("Key1") = "INSERT" Then
          ' Stores the Boolean Checked value, which OnLoad converts back with CBool.
          .Rows(i)("Value") = chkInsert.Checked
        End If
        If .Rows(i)("Kubun") = "AUTOREGIST" And .Rows(i)("Key1") = "UPDATE" Then
          .Rows(i)("Value") = chkUpdate.Checked
        End If
      Next
    End With

    With ITZ99Z
      ' The path is p_strXMLPath, a backslash, p_strChainID, then the file name.
      strFILE = .Combine(.p_ITZ09E.p_strXMLPath & "\" & .p_ITZ09E.p_strChainID, "sysconf.xml")
      If .p_ITZ09E.WriteConfXML(strFILE, .p_ITZ09E.p_dsSysConf.Tables(0)) = False Then
        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイルが保存できません", Me.Text)
        Return False
      End If
    End With

    Return True

  End Function

  ''' <summary>
  ''' Order: validate, confirm, back up, compute cutoffs, then run the delete. Each step can stop
  ''' the run before the next one starts.
  ''' </summary>
  Private Sub cmd_Submit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click

    '入力チェック
    If LP_DataCheckProc() = False Then
      Exit Sub
    End If

    '実行確認
    If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "処理を実行してもよろしいですか", Me.Text) = MsgBoxResult.No Then
      Exit Sub
    End If

    'MDBデータバックアップ
    If Not getMDBBackup() Then
      ' getMDBBackup has already shown its own message, and the run stops before anything is
      ' deleted.
      Exit Sub
    End If

    Dim dtInterval As DateInterval = DateInterval.Month
    ' Val("-" & text) negates the term, so DateAdd moves back in time. Example: term 3 gives the
    ' moment three months before now, and term 0 gives now.
    datDataSave = DateAdd(dtInterval, Val("-" & Me.numDATA_TERM.Text), Now)
    If Format(datDataSave, "yyyy").Length < 4 Then
      ' Same short-year fallback as in OnLoad. This branch formats only the date part.
      strDataSave = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(datDataSave, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
    Else
      strDataSave = Format(datDataSave, "yyyy/MM/dd HH:mm:ss")
    End If

    ' dtInterval still holds Month from the data step, so index 0, index 3 and no selection all
    ' count in months. Index 1 counts days and index 2 weeks. Example: index 2 with term 4 moves
    ' back 28 days.
    If cmbLOG_TANI.SelectedIndex = 1 Then
      dtInterval = DateInterval.Day
    End If
    If cmbLOG_TANI.SelectedIndex = 2 Then
      dtInterval = DateInterval.WeekOfYear
    End If
    If cmbLOG_TANI.SelectedIndex = 3 Then
      dtInterval = DateInterval.Month
    End If
    datLogSave = DateAdd(dtInterval, Val("-" & Me.numLOG_TERM.Text), Now)
    If Format(datLogSave, "yyyy").Length < 4 Then
      strLogSave = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(datLogSave, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
    Else
      strLogSave = Format(datLogSave, "yyyy/MM/dd HH:mm:ss")
    End If

    ' The cutoff strings go in through public fields before SubmitDelete is called. strNow is the
    ' timestamp fixed at form load, not the time of this click.
    Dim f022 As New ITFP.ClsITF022(ITZ99Z, ITF099)
    f022.strDataSave = strDataSave
    f022.strLogSave = strLogSave
    ' Only the exact version text NSK selects the two-argument call. A failure in either branch
    ' shows an error and skips the completion message.
    If ITZ99Z.p_strVersion = "NSK" Then
      If f022.SubmitDelete(strNow, "NSK") = False Then
        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ整理の実行に失敗しました。", Me.Text)
        Exit Sub
      End If
    Else
      If f022.SubmitDelete(strNow) = False Then
        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ整理の実行に失敗しました。", Me.Text)
        Exit Sub
      End If
    End If

    '終了メッセージ
    MsgBox("データ整理が正常に完了しました", vbInformation + vbOKOnly, Me.Text)

  End Sub

  '************************************************************************************************
  '処 理 名：商品マスタ読込み処理
  '関 数 名：LP_ReadSAI(インターフェース採番マスタより自動採番状況を取得)
  '引    数：Inte 　…　Mode　 ：0-Load時,1-処理後呼出時
  '戻 り 値：なし
  '機能説明：インターフェース採番マスタを取得し、各内容を初期表示
  '備    考：なし
  '************************************************************************************************
  Public Function LP_ReadSAI(ByVal intMode As Integer) As Boolean
    Dim clsITBDAL As ITZP.ClsITZ09D
    Dim strSQL As String

    '初期化
    clsITBDAL = ITZ99Z.p_ITZ09D

    Try

      'DB接続・初期処理
      strSQL = ""
      ' Chain and vendor codes are embedded as literals with single quotes doubled, the same
      ' escaping LP_InsertSAI and LP_UpdateSAI use. Only the first row read is used.
      strSQL = strSQL & " SELECT * FROM ITMSAI " & vbCrLf
      strSQL = strSQL & " WHERE  SAI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
      strSQL = strSQL & "   AND  SAI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
      clsITBDAL.OpenReader(clsITBDAL.p_oleRdr, strSQL)

      'データ有の場合
      If clsITBDAL.p_oleRdr.Read Then

        ' Mode 0 (load) fills the controls from the row. Mode 1 (after save) writes the controls
        ' back to it.
        If intMode = 0 Then
          '詳細にセット
          Me.numDEN_MIN.Text = clsITBDAL.GetString(clsITBDAL.p_oleRdr, "SAI_DEN_MIN")
          Me.numDEN_MAX.Text = clsITBDAL.GetString(clsITBDAL.p_oleRdr, "SAI_DEN_MAX")
          ' SAI_DEN_NO holds the last number issued, so the next one shown is one more, wrapping
          ' to SAI_DEN_MIN when it passes SAI_DEN_MAX. Example: MIN 1, MAX 999 and stored 999 give
          ' 1000, which is above 999, so 1 is shown.
          Me.numNextDEN_NO.Text = CStr(CDbl(clsITBDAL.GetString(clsITBDAL.p_oleRdr, "SAI_DEN_NO")) + 1)
          If CDbl(clsITBDAL.GetString(clsITBDAL.p_oleRdr, "SAI_DEN_NO")) + 1 > CDbl(clsITBDAL.GetString(clsITBDAL.p_oleRdr, "SAI_DEN_MAX")) Then
            Me.numNextDEN_NO.Text = clsITBDAL.GetString(clsITBDAL.p_oleRdr, "SAI_DEN_MIN")
          End If
          Me.txtDEN_FMT.Text = clsITBDAL.GetString(clsITBDAL.p_oleRdr, "SAI_DEN_FMT")
          ' Kept for the Leave handlers, which re-read txtDEN_FMT anyway.
          strFormat = Me.txtDEN_FMT.Text
          Me.txtFmtDEN_MIN.Text = Format(Me.numDEN_MIN.ValueText, strFormat)
          Me.txtFmtDEN_MAX.Text = Format(Me.numDEN_MAX.ValueText, strFormat)
          Me.txtFmtDEN_NO.Text = Format(Me.numNextDEN_NO.ValueText, strFormat)
        Else
          ' Closed before LP_UpdateSAI runs its command. Finally closes the reader again on every
          ' path, errors included.
          clsITBDAL.p_oleRdr.Close()
          '更新
          If LP_UpdateSAI() = False Then
            '戻り値
            Return False
          End If
        End If

      Else
        If intMode = 0 Then
          '詳細をクリア
          strFormat = CStr("000000000")
          Me.txtFmtDEN_MIN.Text = Format(Me.numDEN_MIN.ValueText, strFormat)
          Me.txtFmtDEN_MAX.Text = Format(Me.numDEN_MAX.ValueText, strFormat)
          Me.txtFmtDEN_NO.Text = Format(Me.numNextDEN_NO.ValueText, strFormat)
        Else
          clsITBDAL.p_oleRdr.Close()
          ' Without a row, an INSERT happens only when both the next number and the maximum are
          ' above 0. A slip tab left blank, turned into 0 by LP_DataCheckProc, therefore creates
          ' no row.
          If Me.numNextDEN_NO.ValueText > 0 And Me.numDEN_MAX.ValueText > 0 Then
            '登録
            If LP_InsertSAI() = False Then
              '戻り値
              Return False
            End If
          End If
        End If

      End If

      '戻り値
      Return True

    Catch exp As Exception
      '初期処理失敗の場合エラーMSG表示して閉じる。
      MsgBox(exp.ToString)
      '
      ITZ99Z.WriteLog(New String() {Me.Text, "LP_ReadSAI", exp.Message})
      '戻り値
      Return False
      '
    Finally
      'オブジェクト破棄
      clsITBDAL.p_oleRdr.Close()

    End Try

  End Function

  '**********************************************************************
  '処 理 名：InsertSAI
  '関 数 名：LP_InsertSAI
  '引    数：(入力) なし
  '          (出力) なし
  '戻 り 値：True-更新完了,False-キャンセル
  '機能説明：
  '備    考：なし
  '**********************************************************************
  Public Function LP_InsertSAI() As Boolean
    Dim strSQL As String

    ' Each write runs in its own transaction: commit when Execute reports success, roll back
    ' otherwise.
    ITZ99Z.p_ITZ09D.BeginTrans()

    'SQL文の編成
    strSQL = "INSERT INTO ITMSAI VALUES("
    strSQL = strSQL & "'" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'," & vbCrLf
    strSQL = strSQL & "'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'," & vbCrLf
    ' Stores next minus 1 so that LP_ReadSAI adds the 1 back on load; for example next 501 stores
    ' 500. Values are given by position (chain, vendor, last number, minimum, maximum, format), so
    ' their order must follow the table's columns.
    strSQL = strSQL & "'" & CStr(CDbl(numNextDEN_NO.Text) - 1) & "',"
    strSQL = strSQL & "'" & Replace(numDEN_MIN.Text, "'", "''") & "',"
    strSQL = strSQL & "'" & Replace(numDEN_MAX.Text, "'", "''") & "',"
    strSQL = strSQL & "'" & Replace(txtDEN_FMT.Text, "'", "''") & "')"

    If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
      'コミット
      ITZ99Z.p_ITZ09D.CommitTrans()
      Return True
    Else
      'ロールバック
      ITZ99Z.p_ITZ09D.RollbackTrans()
      Return False
    End If

  End Function

  '**********************************************************************
  '処 理 名：UpdateSAI
  '関 数 名：LP_UpdateSAI
  '引    数：(入力) なし
  '          (出力) なし
  '戻 り 値：True-更新完了,False-キャンセル
  '機能説明：
  '備    考：なし
  '**********************************************************************
  Public Function LP_UpdateSAI() As Boolean
    Dim strSQL As String

    ITZ99Z.p_ITZ09D.BeginTrans()

    'SQL文の編成
    strSQL = "UPDATE ITMSAI SET " & vbCrLf
    ' Same minus-one rule as LP_InsertSAI. The WHERE clause targets the chain and vendor row that
    ' LP_ReadSAI found.
    strSQL = strSQL & "SAI_DEN_NO = '" & CStr(CDbl(numNextDEN_NO.Text) - 1) & "'," & vbCrLf
    strSQL = strSQL & "SAI_DEN_MIN = '" & Replace(numDEN_MIN.Text, "'", "''") & "'," & vbCrLf
    strSQL = strSQL & "SAI_DEN_MAX = '" & Replace(numDEN_MAX.Text, "'", "''") & "'," & vbCrLf
    strSQL = strSQL & "SAI_DEN_FMT = '" & Replace(txtDEN_FMT.Text, "'", "''") & "'" & vbCrLf
    strSQL = strSQL & " WHERE  SAI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
    strSQL = strSQL & "   AND  SAI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

    If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
      'コミット
      ITZ99Z.p_ITZ09D.CommitTrans()
      Return True
    Else
      'ロールバック
      ITZ99Z.p_ITZ09D.RollbackTrans()
      Return False
    End If

  End Function

  Private Sub txtDEN_FMT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDEN_FMT.Leave
    ' Leaving the format box rebuilds all three previews with the new pattern. The number-box
    ' handlers below rebuild only their own preview.
    strFormat = Me.txtDEN_FMT.Text
    Me.txtFmtDEN_MIN.Text = Format(Me.numDEN_MIN.ValueText, strFormat)
    Me.txtFmtDEN_MAX.Text = Format(Me.numDEN_MAX.ValueText, strFormat)
    Me.txtFmtDEN_NO.Text = Format(Me.numNextDEN_NO.ValueText, strFormat)
  End Sub
  Private Sub numDEN_MIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles numDEN_MIN.Leave
    strFormat = Me.txtDEN_FMT.Text
    Me.txtFmtDEN_MIN.Text = Format(Me.numDEN_MIN.ValueText, strFormat)
  End Sub

  Private Sub numDEN_MAX_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles numDEN_MAX.Leave
    strFormat = Me.txtDEN_FMT.Text
    Me.txtFmtDEN_MAX.Text = Format(Me.numDEN_MAX.ValueText, strFormat)
  End Sub

  Private Sub numNextDEN_NO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles numNextDEN_NO.Leave
    strFormat = Me.txtDEN_FMT.Text
    Me.txtFmtDEN_NO.Text = Format(Me.numNextDEN_NO.ValueText, strFormat)
  End Sub


#End Region

#Region "レジストリ関連"
  ''' <summary>
  ''' スタートアップへの登録状態を読み込む
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function LPblnReadReg() As Boolean
    Try
      ' The checkbox reflects whether the shortcut file named c_SELSALIA_S is in the user's
      ' Startup folder. On an exception it returns False and leaves the checkbox unchanged.
      If System.IO.File.Exists(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Startup), c_SELSALIA_S)) Then
        chkStartup.Checked = True
      Else
        chkStartup.Checked = False
      End If
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' スタートアップへの登録・解除
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function LPblnWriteReg() As Boolean
    Try
      ' The destination is the current user's Startup folder. The source is the shortcut in the wk
      ' folder next to the application folder.
      Dim sStartfileName As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Startup), c_SELSALIA_S)
      Dim sSendfileName As String = System.IO.Path.Combine(Application.StartupPath, c_strWK)

      ' File.Copy without overwrite throws if the shortcut is already present, and the catch turns
      ' that into False, leaving the existing file as it is. When unchecked, an absent shortcut is
      ' not an error.
      If chkStartup.Checked Then
        'スタートアップへ登録
        System.IO.File.Copy(sSendfileName, sStartfileName)
      Else
        'スタートアップから解除
        If System.IO.File.Exists(sStartfileName) Then
          System.IO.File.Delete(sStartfileName)
        End If
      End If
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' iTERANスケジューラを起動する
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks>スケジューラは最前面表示を行う</remarks>
  Private Sub btnShell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShell.Click
    'iTERANスケジューラを起動する
    Shell(ITZ99Z.Combine(Application.StartupPath, c_strPE), AppWinStyle.NormalFocus)
  End Sub
#End Region

#Region "quateRen MDBバックアップ処理"
  Private Function getMDBBackup() As Boolean
    Try
      Dim bkupFolderExist As String() = Nothing
      Dim removingFolder As String = String.Empty
      Dim bkupTime As System.DateTime = Nothing
      ' Starts from the calling assembly's folder. If its path contains bin after the first
      ' character, everything from the character before the last bin is dropped. Example:
      ' C:\app\bin gives index 7, and Mid(..., 1, 6) yields C:\app.
      Dim sourceDir As String = System.IO.Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly.Location).FullName
      If sourceDir.LastIndexOf("bin") > 0 Then
        sourceDir = Mid(sourceDir, 1, sourceDir.LastIndexOf("bin") - 1)
      End If
      'STEP1 BAckup DIR
      Dim destDir As String = System.IO.Path.Combine(sourceDir & "\wk\", "backup")
      ' Backups go to wk\backup\mdb_backup under that root, and the mdb folder beside wk is what
      ' gets copied.
      Dim mdbDir As String = System.IO.Path.Combine(sourceDir, "mdb")
      Dim destbackup As String = String.Empty

      'STEP2
      '指定フォルダのチェック
      '存在しない場合にフォルダを生成
      If Not System.IO.Directory.Exists(destDir) Then
        System.IO.Directory.CreateDirectory(destDir)
      End If
      'STEP3
      '「backup」は上記でMK済のため、MDB格納先用フォルダを準備する
      destDir = System.IO.Path.Combine(destDir, "mdb_backup")
      '指定フォルダのチェック
      '存在しない場合にフォルダを生成
      If Not System.IO.Directory.Exists(destDir) Then
        System.IO.Directory.CreateDirectory(destDir)
      End If

      'STEP4 mdb内情報を複写する
      'DIR名
      destbackup = System.IO.Path.Combine(destDir, Format(Now(), "yyyyMMddHHmmss") & "_MDB")

      '一旦フォルダ数をチェック
      bkupFolderExist = System.IO.Directory.GetDirectories(destDir)
      ' The new folder is named by the current time to the second. With more than two existing
      ' backups, the one with the oldest creation time is deleted before the copy, so a run that
      ' starts with three ends with three.
      If bkupFolderExist.Length > 2 Then
        'バックアップ済の[mdb_backup]フォルダを検索し、複数の場合は最古のフォルダを削除する
        For Each bkTgt As String In bkupFolderExist
          ' The empty removingFolder makes the first folder the starting candidate, so bkupTime is
          ' never compared before it is set.
          If removingFolder = String.Empty OrElse System.IO.Directory.GetCreationTime(bkTgt) < bkupTime Then
            bkupTime = System.IO.Directory.GetCreationTime(bkTgt)
            removingFolder = bkTgt
          End If
        Next
        '古い順に判別し、最も古いもの削除
        System.IO.Directory.Delete(removingFolder, True)

      End If
      'フォルダをコピー(指定されたmdbフォルダごと)
      CopyDirectory(mdbDir, destbackup)

      ' A missing mdb folder makes CopyDirectory return without copying, and this still returns
      ' True.
      Return True

    Catch ex As Exception
      ' Any exception, including the one CopyDirectory rethrows, shows a message and returns
      ' False, which stops cmd_Submit_Click.
      MsgBox("【データ整理前】データのバックアップに失敗しました" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "バックアップ失敗")
      Return False
    End Try
  End Function
#End Region

#Region " クラス内Private Function "
  ''' <summary>
  ''' ファイルのコピー処理 Source<=>Destination
  ''' </summary>
  ''' <param name="sourceDirPath">複写元ファイル名</param>
  ''' <param name="destDirPath">複写先ファイル名</param>
  ''' <remarks>
  ''' SubDirectories含めたファイルのコピー処理実施
  ''' 「Readonly」アトリビュートが付与されているフォルダも上書きは可能
  ''' </remarks>
  Private Sub CopyDirectory(ByVal sourceDirPath As String, ByVal destDirPath As String)

    Dim aryFileName As String()   'コピー元のフォルダに含まれるファイル
    Dim aryDirName As String()  'コピー元のフォルダに含まれるフォルダのリスト
    Dim fileName As String     'コピー操作中のファイル
    Dim dirName As String       'コピー操作中のフォルダ名

    Try
      System.IO.Path.GetFileName(sourceDirPath)

      'コピー元のフォルダが存在しない場合は無視し何もしない
      If Not System.IO.Directory.Exists(sourceDirPath) Then
        Exit Sub
      End If

      ' An existing destination first has ReadOnly cleared throughout its tree, so the overwriting
      ' copies below can succeed.
      If Not System.IO.Directory.Exists(destDirPath) Then
        '同じ名前のフォルダが既にない場合新しく作る
        System.IO.Directory.CreateDirectory(destDirPath)
      Else
        '同名の「Readonly」属性付き既存フォルダが既存の場合属性削除
        RemoveReadonlyAttribute(destDirPath)
      End If

      'コピー元のフォルダに含まれるファイルのコピー
      aryFileName = System.IO.Directory.GetFiles(sourceDirPath)
      For Each fileName In aryFileName
        fileName = System.IO.Path.GetFileName(fileName)
        ' Copies with overwrite, then sets each copied file to Normal, which clears every
        ' attribute, not only ReadOnly.
        System.IO.File.Copy(System.IO.Path.Combine(sourceDirPath, fileName), _
                System.IO.Path.Combine(destDirPath, fileName), True)

        'コピー先のファイルの属性を標準に設定する（Directoryが書き込み禁止状態でもコピーできる）
        System.IO.File.SetAttributes(System.IO.Path.Combine(destDirPath, fileName),
            System.IO.FileAttributes.Normal)
      Next fileName

      'コピー元のフォルダに含まれるフォルダのコピー（再帰的に行う）
      aryDirName = System.IO.Directory.GetDirectories(sourceDirPath)
      For Each dirName In aryDirName
        dirName = System.IO.Path.GetFileName(dirName)
        ' Recurses into each subfolder under the same name at the destination, so the whole tree
        ' is mirrored.
        CopyDirectory(System.IO.Path.Combine(sourceDirPath, dirName),
            System.IO.Path.Combine(destDirPath, dirName))
      Next dirName
    Catch ex As Exception
      ' Any failure is wrapped, with its message and stack trace, into a new exception for the
      ' caller's catch.
      Throw New Exception("ファイルのコピーエラー : CopyDirectory" & vbCrLf & ex.Message.ToString() & vbCrLf & ex.StackTrace.ToString())
    End Try
  End Sub

  ''' <summary>
  ''' フォルダに付与された属性を解除
  ''' </summary>
  ''' <param name="dirPath">処理対象フォルダ名</param>
  ''' <remarks>
  ''' 「Readonly」アトリビュートが付与されているフォルダの属性を変更する処理
  ''' </remarks>
  Public Sub RemoveReadonlyAttribute(ByVal dirPath As String)
    '属性を調べたいフォルダを指定
    Try
      Dim di As New System.IO.DirectoryInfo(dirPath)
      '「Readonly」属性をもっているときは、これを解除
      If (di.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
        di.Attributes = System.IO.FileAttributes.Normal
      End If

      Dim fi As System.IO.FileInfo
      'フォルダ内にあるファイルを調べ、Readonlyになっているファイルの属性を変更する
      For Each fi In di.GetFiles()
        If (fi.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
          fi.Attributes = System.IO.FileAttributes.Normal
        End If
      Next fi

      Dim dirName As String
      'フォルダ内にあるフォルダを調べ、再帰的に呼び出す
      For Each dirName In System.IO.Directory.GetDirectories(dirPath)
        ' Recursion reaches every subfolder, so no folder or file below dirPath is left ReadOnly.
        RemoveReadonlyAttribute(dirName)
      Next dirName
    Catch ex As Exception
      ' Passes the exception on to the caller.
      Throw ex
    End Try
  End Sub
#End Region

End Class
