' A settings form that loads retention periods, a calendar-year setting, a notice display flag and
' automatic registration flags from two configuration tables, and loads the slip numbering row for
' the current chain and vendor from the ITMSAI table. Saving validates every input, writes the
' tables back to quateRen.xml and a per-chain sysconf.xml, updates or inserts the ITMSAI row, and
' adds or removes a shortcut in the user's Startup folder. The submit button validates, copies the
' mdb folder into a rotating timestamped backup, turns the two retention periods into cutoff dates
' and hands them with strNow to ClsITF022.SubmitDelete. strNow is set in OnLoad and read later by
' validation and the delete run, so the form must be loaded before either runs.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Reflection
Imports System.Data.OleDb

Public Class ClsITF021
    Inherits ITZP.ClsITZ013

    'iTeran自動起動用
    Private Const c_strKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    Private Const c_strName As String = "SelsaLia"
    '格納先のコマンドプロンプトバッチ命令が利用者の操作・コマンドプロンプト命令を阻害するため、格納先を切り替え
    Private Const c_strPE As String = "..\bin2\SelsaLia.exe"

    Private Const c_SELSALIA_S As String = "SelsaLia.lnk"
    ''' <summary>
    ''' Template shortcut, resolved against Application.StartupPath, that LPblnWriteReg copies into
    ''' the Startup folder under the name c_SELSALIA_S.
    ''' </summary>
    Private Const c_strWK As String = "..\wk\SelsaLia.lnk"

#Region "グローバル宣言"
#Region "クラスの定義"
    ''' <summary>
    ''' Shared service object: its p_ITZ09B to p_ITZ09F members supply date conversion, message
    ''' boxes, database access, configuration and operation history, and it carries the chain and
    ''' vendor codes that key the ITMSAI row.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    Public ITF099 As ClsITF099
#End Region
#Region "変数の定義"
    ''' <summary>
    ''' Cutoff dates computed by cmd_Submit_Click from the two retention periods; strDataSave and
    ''' strLogSave hold them as text for ClsITF022.
    ''' </summary>
    Dim datDataSave As Date
    Dim datLogSave As Date
    Dim strDataSave As String
    Dim strLogSave As String
#End Region

#End Region
#Region "Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Creates its own ITZ99Z and ITF099 when no caller supplies them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim blnFlag As Boolean
        ITZ99Z = New ITZP.ClsITZ99Z(blnFlag)
        ITF099 = New ClsITF099

    End Sub

    ''' <summary>
    ''' Uses the caller's instances, so configuration and connection state already loaded there are
    ''' shared with this form.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
    End Sub

#End Region

    ''' <summary>
    ''' When the ITF02 configuration cannot be read, the load stops before any control is filled,
    ''' the ITMSAI row is read or the start is logged.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        Dim dr() As DataRow
        With ITZ99Z.p_ITZ09E
            If .GetConfFile("ITFP", "ITF02") = False Then    'Conf情報取込
                Exit Sub
            End If
            'フォームオブジェクトへの情報セット
            .SetFrmProp((Me.Name), CType(Me, Object), .p_dsFuncConf.Tables("ITF02"))
            'システム設定情報取得
            If .GetConfInfo("DATATERM", "TRICD", .p_dsSysConf.Tables(0), dr) = True Then
                ' DATATERM and AUTOREGIST come from p_dsSysConf, which is saved per chain as
                ' sysconf.xml. The other settings come from p_dsiTeranConf, saved as quateRen.xml.
                numDATA_TERM.Text = CType(dr(0).Item("VALUE"), String)
            End If
            If .GetConfInfo("AUTOREGIST", "INSERT", .p_dsSysConf.Tables(0), dr) = True Then
                chkInsert.Checked = CType(dr(0).Item("VALUE"), Boolean)
            End If
            If .GetConfInfo("AUTOREGIST", "UPDATE", .p_dsSysConf.Tables(0), dr) = True Then
                chkUpdate.Checked = CType(dr(0).Item("VALUE"), Boolean)
            End If
            If .GetConfInfo("LOGTERM", .p_dsiTeranConf.Tables(0), dr) = True Then
                numLOG_TERM.Text = CType(dr(0).Item("VALUE"), String)
            End If
            If .GetConfInfo("LOGTANI", .p_dsiTeranConf.Tables(0), dr) = True Then
                cmbLOG_TANI.Text = CType(dr(0).Item("VALUE"), String)
            End If
            If .GetConfInfo("GENGOUYEAR", .p_dsiTeranConf.Tables(0), dr) = True Then
                numGEN_YEAR.Text = CType(dr(0).Item("VALUE"), String)
            End If
            If .GetConfInfo("INFODISP", .p_dsiTeranConf.Tables(0), dr) = True Then
                ' Only the exact text FALSE selects index 1; any other stored value selects index
                ' 0, matching the TRUE or FALSE that LP_DataSaveProc writes.
                If dr(0).Item("VALUE") = "FALSE" Then     'お知らせ表示区分
                    cmbINFO_Disp.SelectedIndex = 1
                Else
                    cmbINFO_Disp.SelectedIndex = 0
                End If
            End If
        End With
        ' Disables the formatted preview boxes, so they only show values derived from txtDEN_FMT.
        Call LP_SetDisplayStatus()    '表示初期化
        ' Mode 0 only reads ITMSAI into the numbering controls; mode 1 is the write path used by
        ' the save button.
        Call LP_ReadSAI(0)
        '初期起動時のスケジューラの設定の読み込み
        LPblnReadReg()

        'メニューへ戻るボタン
        tbbHome.Visible = False
        'プリントボタン
        tbbPrint.Visible = False
        'プレビューボタン
        tbbPreview.Visible = False

        ' When the culture's calendar formats the year with fewer than four digits, the yyMMdd
        ' date is converted through GetSeireki. The first four characters of strNow are later read
        ' as the system year by LP_DataCheckProc.
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))) & " " & Format(System.DateTime.Now, "HH:mm:ss")
        Else
            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        'タイトルバー表示
        Me.Refresh()
        'オペレーション履歴書込
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Releases the configuration loaded for this form and for its class entry, then logs the
        ' end of the operation.
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF02")
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITFP", "CLSITF021")

        'オペレーション履歴書込
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    Private Sub LP_SetDisplayStatus()
        txtFmtDEN_MIN.Enabled = False
        txtFmtDEN_MAX.Enabled = False
        txtFmtDEN_NO.Enabled = False

    End Sub

    '[EDIT] MDとサーバ２個あったものを統一。
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                            Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim intIdx As Integer
        ' Both toolbars share this handler, so the sender's name decides: the exit toolbar closes
        ' the form, the main toolbar goes on to the button index check, and any other sender is
        ' ignored.
        Select Case CType(sender, ToolBar).Name
            ' 終了ボタン押下の時
            Case "ctlToolBar_Exit"
                Me.Close()
                Exit Sub

                ' 実行ボタン押下の時
            Case "ctlToolBar"

            Case Else
                Exit Sub

        End Select

        ' 押されたボタンで分岐
        intIdx = ctlToolBar.Buttons.IndexOf(e.Button)
        ' Only index 1, the save button, does anything. The order is validate, confirm, write the
        ' XML files, write ITMSAI through LP_ReadSAI(1), then set the Startup shortcut, so a
        ' failed XML write leaves the table and the shortcut untouched.
        Select Case intIdx

            Case 1   '保存ボタン

                If LP_DataCheckProc() = False Then Exit Sub
                If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を保存します。宜しいですか", Me.Text) = MsgBoxResult.Yes Then
                    If LP_DataSaveProc() = False Then Exit Sub
                    Call LP_ReadSAI(1)
                    '自動起動用の設定保存
                    LPblnWriteReg()

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Each failing control goes into colError with its message in Tag, and SetCtlError marks them
    ''' all at once, so the user sees every error together rather than only the first. Returns True
    ''' only when the collection stays empty.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean

        Dim wReturn As Boolean
        Dim intStep, intTabIndex As Integer
        Dim colError As New Collection

        '保有期間
        ITZ99Z.p_ITZ09C.ReleaseCtlError(numDATA_TERM)
        ' A blank box is treated as 0, so an empty retention period passes the 0 to 30 check.
        If Trim(numDATA_TERM.Text) = String.Empty Then
            numDATA_TERM.Text = 0
        End If
        If 0 <= CInt(numDATA_TERM.Text) And CInt(numDATA_TERM.Text) <= 30 Then
        Else
            numDATA_TERM.Tag = "0以上30以下を設定して下さい：保有期間"
            Call colError.Add(Me.numDATA_TERM, , , )
            ctlTab.SelectedIndex = 0

        End If

        '元号変換年
        ITZ99Z.p_ITZ09C.ReleaseCtlError(numGEN_YEAR)
        If Trim(numGEN_YEAR.Text) = String.Empty Then
            numGEN_YEAR.Text = 0
        End If
        ' The upper bound is the year from the first four characters of strNow, so a year after
        ' the one shown at load time fails.
        If 1980 <= numGEN_YEAR.Text And numGEN_YEAR.Text <= Mid(strNow, 1, 4) Then
        Else
            numGEN_YEAR.Tag = "1980以上システム年以下を設定して下さい：元号変換年"
            Call colError.Add(Me.numGEN_YEAR, , , )
            ctlTab.SelectedIndex = 0

        End If

        'ログ保有期間
        ITZ99Z.p_ITZ09C.ReleaseCtlError(numLOG_TERM)
        If Trim(numLOG_TERM.Text) = String.Empty Then
            numLOG_TERM.Text = 0
        End If
        If 0 <= CInt(numLOG_TERM.Text) And CInt(numLOG_TERM.Text) <= 99 Then
        Else
            numLOG_TERM.Tag = "0以上99以下を設定して下さい：ログ保有期間"
            Call colError.Add(Me.numLOG_TERM, , , )
            ctlTab.SelectedIndex = 0

        End If

        'ログ保有期間単位
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cmbLOG_TANI)
        If cmbLOG_TANI.Text = String.Empty Then
            cmbLOG_TANI.Tag = "必須入力です：ログ情報の保有期間単位"
            Call colError.Add(cmbLOG_TANI, , , )
            ctlTab.SelectedIndex = 0
        End If

        ' intStep picks the tab to show for numbering errors: tab 0 stays selected when the
        ' general settings already failed, otherwise tab 1 is shown.
        If colError.Count > 0 Then
            intStep = 0
        Else
            intStep = 1
        End If

        ITZ99Z.p_ITZ09C.ReleaseCtlError(numDEN_MIN)
        If numDEN_MIN.Text = String.Empty Then
            numDEN_MIN.Text = 0
        End If
        If numDEN_MAX.Text = String.Empty Then
            numDEN_MAX.Text = 0
        End If
        If numNextDEN_NO.Text = String.Empty Then
            numNextDEN_NO.Text = 0
        End If

        ' The next number must lie between minimum and maximum. The ElseIf gives numDEN_MIN at
        ' most one message. Example: min 300, max 200, next 400 passes the first test, fails
        ' minimum against maximum on numDEN_MIN, then fails next against maximum on numDEN_MAX, so
        ' two controls are marked.
        If numNextDEN_NO.ValueText < numDEN_MIN.ValueText Then
            numDEN_MIN.Tag = "整合性に誤りがあります：最小値・次回伝票番号"
            Call colError.Add(Me.numDEN_MIN, , , )
            ctlTab.SelectedIndex = intStep

        ElseIf numDEN_MAX.ValueText < numDEN_MIN.ValueText Then
            numDEN_MIN.Tag = "整合性に誤りがあります：最小値・最大値"
            Call colError.Add(Me.numDEN_MIN, , , )
            ctlTab.SelectedIndex = intStep

        End If
        ' numDEN_MAX is released only here, after the minimum checks, because only the check below
        ' can mark it.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(numDEN_MAX)
        If numNextDEN_NO.ValueText > numDEN_MAX.ValueText Then
            numDEN_MAX.Tag = "整合性に誤りがあります：最大値・次回採番番号"
            Call colError.Add(Me.numDEN_MAX, , , )
            ctlTab.SelectedIndex = intStep

        End If


        'エラーがある場合
        ITZ99Z.p_ITZ09C.SetCtlError(colError)
        If colError.Count = 0 Then
            wReturn = True
        Else
            wReturn = False
        End If

        Return wReturn


        End Function
    'データ保存処理
    Private Function LP_DataSaveProc() As Boolean

        Dim strFILENAME As String
        Dim i As Integer
        Dim blnAutoSetting As Boolean
        'システム設定情報

        '基本項目
        blnAutoSetting = False

        With ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)
            For i = 0 To .Rows.Count - 1
                ' Rows in this table are matched on Kubun alone, and blnAutoSetting records
                ' whether an INFODISP row was found.
                Select Case .Rows(i).Item("Kubun")
                    Case "LOGTERM"
                        .Rows(i).Item("Value") = numLOG_TERM.Text
                    Case "LOGTANI"
                        .Rows(i).Item("Value") = cmbLOG_TANI.Text
                    Case "GENGOUYEAR"
                        .Rows(i).Item("Value") = numGEN_YEAR.Text
                    Case "INFODISP"
                        If cmbINFO_Disp.SelectedIndex = 1 Then
                            .Rows(i).Item("Value") = "FALSE"
                        Else
                            .Rows(i).Item("Value") = "TRUE"
                        End If
                        blnAutoSetting = True
                End Select
            Next
        End With

        ' A missing INFODISP row is added only when index 1 is chosen. For index 0 nothing is
        ' written, and OnLoad then leaves the combo's SelectedIndex unchanged.
        If blnAutoSetting = False And cmbINFO_Disp.SelectedIndex = 1 Then
            Dim drNew As DataRow = ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0).NewRow()
            drNew("Kubun") = "INFODISP"
            drNew("Value") = "FALSE"
            ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0).Rows.Add(drNew)

        ElseIf blnAutoSetting = False Then
            '設定なし&既定値の場合
        Else
            '設定がありお知らせ表示設定は設定済みの場合
        End If

        With ITZ99Z.p_ITZ09E
            strFILENAME = ITZ99Z.Combine(.p_strXMLPath, "quateRen.xml")
            If .WriteConfXML(strFILENAME, .p_dsiTeranConf.Tables(0)) = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイルが保存できません", Me.Text)
                Return False
            End If
        End With

        With ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0)
            For i = 0 To .Rows.Count - 1
                ' Rows here are matched on both Kubun and Key1, the same pairs OnLoad reads
                ' through GetConfInfo.
                If .Rows(i).Item("Kubun") = "DATATERM" And .Rows(i).Item("Key1") = "TRICD" Then
                    .Rows(i).Item("Value") = numDATA_TERM.Text
                End If
                If .Rows(i).Item("Kubun") = "AUTOREGIST" And .Rows(i).Item("Key1") = "INSERT" Then
                    ' The check state is stored as a Boolean, which OnLoad converts back with
                    ' CType.
                    .Rows(i).Item("Value") = chkInsert.Checked
                End If
                If .Rows(i).Item("Kubun") = "AUTOREGIST" And .Rows(i).Item("Key1") = "UPDATE" Then
                    .Rows(i).Item("Value") = chkUpdate.Checked
                End If

            Next
        End With

        With ITZ99Z
            ' p_strChainID is added as a subfolder of p_strXMLPath, so each chain keeps its own
            ' sysconf.xml.
            strFILENAME = ITZ99Z.Combine(.p_ITZ09E.p_strXMLPath & "\" & .p_ITZ09E.p_strChainID, "sysconf.xml")
            If .p_ITZ09E.WriteConfXML(strFILENAME, .p_ITZ09E.p_dsSysConf.Tables(0)) = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイルが保存できません", Me.Text)
                Return False
            End If
        End With


        Return True

    End Function
    ''' <summary>
    ''' The order is validate, confirm, back up, compute the cutoffs, then delete. A failed backup
    ''' stops the run before any data is removed.
    ''' </summary>
    Private Sub cmd_Submit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click
        If LP_DataCheckProc() = False Then Exit Sub
        If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "処理を実行してもよろしいですか", Me.Text) = MsgBoxResult.No Then
            Exit Sub
        End If

        'バックアップ処理
        If Not getMDBBackup() Then
            Exit Sub
        End If


        ' Prefixing "-" turns the period into a negative offset. Example: numDATA_TERM 6 gives
        ' "-6", Val returns -6, and the cutoff is six months before now. A value of 0 gives "-0",
        ' which is now.
        Dim intmonth As String = "-" & numDATA_TERM.Text
        datDataSave = DateAdd(DateInterval.Month, Val(intmonth), Now)
        If Format(datDataSave, "yyyy").Length < 4 Then
            strDataSave = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(datDataSave, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
        Else
            strDataSave = Format(datDataSave, "yyyy/MM/dd HH:mm:ss")
        End If

        intmonth = "-" & numLOG_TERM.Text
        ' Index 1 counts days, 2 weeks and 3 months; any other index falls back to months.
        ' Example: LOG_TERM 2 with index 2 gives a cutoff two weeks before now.
        If cmbLOG_TANI.SelectedIndex = 1 Then
            datLogSave = DateAdd(DateInterval.Day, Val(intmonth), Now)
        ElseIf cmbLOG_TANI.SelectedIndex = 2 Then
            datLogSave = DateAdd(DateInterval.WeekOfYear, Val(intmonth), Now)
        ElseIf cmbLOG_TANI.SelectedIndex = 3 Then
            datLogSave = DateAdd(DateInterval.Month, Val(intmonth), Now)
        Else
            datLogSave = DateAdd(DateInterval.Month, Val(intmonth), Now)
        End If
        ' Same four-digit year test as OnLoad. The converted form carries only the date, while the
        ' Format branch also carries the time.
        If Format(datLogSave, "yyyy").Length < 4 Then
            strLogSave = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(datLogSave, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
        Else
            strLogSave = Format(datLogSave, "yyyy/MM/dd HH:mm:ss")
        End If

        ' The cutoff strings are set as fields on the new ClsITF022 before SubmitDelete runs; only
        ' strNow, plus the version name in one case, is passed as an argument.
        Dim emzf022 As New ClsITF022(ITZ99Z, ITF099)
        emzf022.strDataSave = Me.strDataSave
        emzf022.strLogSave = Me.strLogSave

        ' Only the VALDANIX version passes its name through to SubmitDelete.
        If ITZ99Z.p_strVersion = "VALDANIX" Then
            If Not emzf022.SubmitDelete(strNow, "VALDANIX") Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ整理の実行に失敗しました。", Me.Text)
                Exit Sub
            End If
        Else
            If Not emzf022.SubmitDelete(strNow) Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ整理の実行に失敗しました。", Me.Text)
                Exit Sub
            End If
        End If

        MsgBox("データ整理が正常に完了しました", MsgBoxStyle.Information, Me.Text)

    End Sub
    ''' <summary>
    ''' Looks up the ITMSAI row keyed by chain and vendor codes, with single quotes doubled inside
    ''' the literals. Mode 0 fills the controls from the row, or, with no row, only formats the
    ''' current control values. Any other mode closes the reader and writes the controls back,
    ''' updating an existing row or inserting a new one. Logs and returns False on an exception, and
    ''' returns False when a write fails.
    ''' </summary>
    Public Function LP_ReadSAI(ByVal intMode As Integer) As Boolean

        Dim strSQL As String
        With ITZ99Z.p_ITZ09D
            Try
                'SQL作成
                strSQL = ""
                strSQL = strSQL & " SELECT * FROM ITMSAI " & vbCrLf
                strSQL = strSQL & " WHERE  SAI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "   AND  SAI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

                .OpenReader(.p_oleRdr, strSQL)
                If .p_oleRdr.Read = True Then
                    If intMode = 0 Then
                        numDEN_MIN.Text = .GetString(.p_oleRdr, "SAI_DEN_MIN")
                        numDEN_MAX.Text = .GetString(.p_oleRdr, "SAI_DEN_MAX")
                        ' SAI_DEN_NO holds the last number issued, so the control shows that value
                        ' plus one; LP_InsertSAI and LP_UpdateSAI subtract the one again when
                        ' storing.
                        numNextDEN_NO.Text = CDbl(.GetString(.p_oleRdr, "SAI_DEN_NO")) + 1
                        'if (数値（現在のSAI_DEN_NO））　＞　（数値（現在のSAI_DEN_MAX））　ならば（Ｓ２０）　以外（Ｓ１）
                        If CDbl(.GetString(.p_oleRdr, "SAI_DEN_NO")) + 1 > CDbl(.GetString(.p_oleRdr, "SAI_DEN_MAX")) Then
                            ' Example: SAI_DEN_NO 999 and SAI_DEN_MAX 999 give a next number of
                            ' 1000, which is past the maximum, so it wraps to SAI_DEN_MIN.
                            numNextDEN_NO.Text = .GetString(.p_oleRdr, "SAI_DEN_MIN")
                        End If
                        txtDEN_FMT.Text = .GetString(.p_oleRdr, "SAI_DEN_FMT")

                        ' strFormat is shared with the Leave handlers, which reformat the previews
                        ' with it.
                        strFormat = txtDEN_FMT.Text
                        txtFmtDEN_MIN.Text = Format(numDEN_MIN.ValueText, strFormat)
                        txtFmtDEN_MAX.Text = Format(numDEN_MAX.ValueText, strFormat)
                        txtFmtDEN_NO.Text = Format(numNextDEN_NO.ValueText, strFormat)
                    Else
                        ' The shared reader is closed before the write so it is not open while the
                        ' write runs; the Finally block closes it again on every path.
                        .p_oleRdr.Close()
                        If LP_UpdateSAI() = False Then
                            Return False
                        End If
                    End If

                Else
                    If intMode = 0 Then

                        ' With no row, a nine-digit zero-padded pattern is used; for example 42 is
                        ' shown as 000000042.
                        strFormat = "000000000"
                        txtFmtDEN_MIN.Text = Format(numDEN_MIN.ValueText, strFormat)
                        txtFmtDEN_MAX.Text = Format(numDEN_MAX.ValueText, strFormat)
                        txtFmtDEN_NO.Text = Format(numNextDEN_NO.ValueText, strFormat)
                    Else
                        .p_oleRdr.Close()
                        ' A row is inserted only when both the next number and the maximum are
                        ' positive, so a form left at all zeros creates no row.
                        If numNextDEN_NO.ValueText > 0 And numDEN_MAX.ValueText > 0 Then
                            If LP_InsertSAI() = False Then
                                Return False
                            End If
                        End If
                    End If
                End If

                Return True

            Catch objException As Exception

                MsgBox(objException.ToString())
                Call ITZ99Z.WriteLog(Me.Text, "LP_ReadSAI", objException.Message)
                Return False

            Finally

                .p_oleRdr.Close()

            End Try
        End With
    End Function
    ''' <summary>
    ''' Inserts positional values in the order chain, vendor, last number, minimum, maximum, format.
    ''' The statement runs inside its own transaction, which is committed on success and rolled back
    ''' otherwise.
    ''' </summary>
    Public Function LP_InsertSAI() As Boolean

        ITZ99Z.p_ITZ09D.BeginTrans()
        Dim strSQL As String
        strSQL = "INSERT INTO ITMSAI VALUES("
        strSQL = strSQL & "'" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "',"
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & "'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "',"
        strSQL = strSQL & vbCrLf
        ' Option Strict Off turns the text into a number for the subtraction; for example "101" is
        ' stored as '100', the last number issued.
        strSQL = strSQL & "'" & numNextDEN_NO.Text - 1 & "',"
        strSQL = strSQL & "'" & Replace(numDEN_MIN.Text, "'", "''") & "',"
        strSQL = strSQL & "'" & Replace(numDEN_MAX.Text, "'", "''") & "',"
        strSQL = strSQL & "'" & Replace(txtDEN_FMT.Text, "'", "''") & "')"
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If


    End Function
    ''' <summary>
    ''' Rewrites the numbering columns of the chain and vendor row inside its own transaction,
    ''' storing the next number minus one in the same way as LP_InsertSAI.
    ''' </summary>
    Public Function LP_UpdateSAI() As Boolean

        ITZ99Z.p_ITZ09D.BeginTrans()
        Dim strSQL As String
        strSQL = "UPDATE ITMSAI SET " & vbCrLf
        strSQL = strSQL & "SAI_DEN_NO = " & "'" & numNextDEN_NO.Text - 1 & "'," & vbCrLf
        strSQL = strSQL & "SAI_DEN_MIN = " & "'" & Replace(numDEN_MIN.Text, "'", "''") & "'," & vbCrLf
        strSQL = strSQL & "SAI_DEN_MAX = " & "'" & Replace(numDEN_MAX.Text, "'", "''") & "'," & vbCrLf
        strSQL = strSQL & "SAI_DEN_FMT = " & "'" & Replace(txtDEN_FMT.Text, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " WHERE  SAI_SYA_CD = " & "'" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "   AND  SAI_TRI_CD = " & "'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

    End Function

    ''' <summary>
    ''' strFormat is the last pattern read from txtDEN_FMT for the previews. strNow is the load-time
    ''' timestamp text used as the year bound and passed to SubmitDelete.
    ''' </summary>
    Dim strFormat As String
    Dim strNow As String

    ''' <summary>
    ''' Each Leave handler re-reads txtDEN_FMT, so the previews follow edits. Leaving the format box
    ''' refreshes all three previews; leaving a number box refreshes only its own.
    ''' </summary>
    Private Sub txtDEN_FMT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDEN_FMT.Leave

        strFormat = txtDEN_FMT.Text

        txtFmtDEN_MIN.Text = Format(numDEN_MIN.ValueText, strFormat)
        txtFmtDEN_MAX.Text = Format(numDEN_MAX.ValueText, strFormat)
        txtFmtDEN_NO.Text = Format(numNextDEN_NO.ValueText, strFormat)

    End Sub

    Private Sub numDEN_MIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles numDEN_MIN.Leave

        strFormat = txtDEN_FMT.Text
        txtFmtDEN_MIN.Text = Format(numDEN_MIN.ValueText, strFormat)

    End Sub

    Private Sub numDEN_MAX_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles numDEN_MAX.Leave

        strFormat = txtDEN_FMT.Text
        txtFmtDEN_MAX.Text = Format(numDEN_MAX.ValueText, strFormat)

    End Sub

    Private Sub numNextDEN_NO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles numNextDEN_NO.Leave

        strFormat = txtDEN_FMT.Text
        txtFmtDEN_NO.Text = Format(numNextDEN_NO.ValueText, strFormat)

    End Sub

    'スタートアップの起動設定情報読込み処理
    Public Function LPblnReadReg() As Boolean
        'スタートアップの起動設定状態の読込み
        Dim strShortCut As String
        '起動設定を得る

        Try
            ' "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"の設定なし
            strShortCut = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.Startup), c_SELSALIA_S)
            If System.IO.File.Exists(strShortCut) = True Then
                chkStartup.Checked = True
            Else
                chkStartup.Checked = False
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    'スタートアップの起動設定情報の制作
    Public Function LPblnWriteReg() As Boolean
        'スタートアップの起動設定状態の書込み
        '起動設定をする

        Dim strDESTPATH As String
        Dim strWKPATH As String
        Try
            strDESTPATH = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.Startup), c_SELSALIA_S)
            strWKPATH = System.IO.Path.Combine(Application.StartupPath, c_strWK)

            ' "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"の設定なし
            If chkStartup.Checked Then
                System.IO.File.Copy(strWKPATH, strDESTPATH)
            Else
                If System.IO.File.Exists(strDESTPATH) = True Then
                    System.IO.File.Delete(strDESTPATH)
                End If
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    '今すぐ起動ボタン
    Private Sub btnShell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShell.Click
        ' Shell is called with Wait set to False, so the click returns as soon as the program has
        ' started.
        Dim strScheduler As String
        strScheduler = ITZ99Z.Combine(Application.StartupPath, c_strPE)

        'Shell Run
        Shell(strScheduler, AppWinStyle.NormalFocus, False)

    End Sub

    ''' <summary>
    ''' バックアップ処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getMDBBackup() As Boolean
        Try
            '最古更新日付
            Dim diList() As String = Nothing
            Dim dtmWriteDate As Date
            '古いバックアップ
            Dim strOldDir As String = String.Empty
            Dim strWkRoot As String = Directory.GetParent(Assembly.GetCallingAssembly.Location).FullName
            ' Example: an assembly folder of C:\app\bin gives LastIndexOf 7, and Mid takes six
            ' characters, giving C:\app without the separator before bin. A path with no bin is
            ' used unchanged.
            If strWkRoot.LastIndexOf("bin") > 0 Then
                strWkRoot = Mid(strWkRoot, 1, strWkRoot.LastIndexOf("bin") - 1)
            End If
            Dim strBACKUPRoot As String = Path.Combine(strWkRoot & "\wk\", "backup")
            Dim strMDBRoot As String = Path.Combine(strWkRoot, "mdb")
            Dim strTempDir As String = String.Empty

            'データ格納フォルダ作成
            If Directory.Exists(strBACKUPRoot) = False Then
                Directory.CreateDirectory(strBACKUPRoot)
            End If
            strBACKUPRoot = Path.Combine(strBACKUPRoot, "mdb_backup")
            If Directory.Exists(strBACKUPRoot) = False Then
                Directory.CreateDirectory(strBACKUPRoot)
            End If

            ' The folder name is the current time to the second followed by _MDB.
            strTempDir = Path.Combine(strBACKUPRoot, Format(Now, "yyyyMMddHHmmss") & "_MDB")

            '3世代を超える場合は古い経理データを削除
            diList = Directory.GetDirectories(strBACKUPRoot)
            ' With three or more existing backup folders, the one created first is deleted before
            ' the new copy is made.
            If diList.Length > 2 Then
                For Each strDir As String In diList
                    ' The first folder seeds the search because strOldDir starts empty; afterwards
                    ' any folder created earlier replaces it, so the earliest creation time wins.
                    ' With three folders present, one is removed and the new copy makes three
                    ' again.
                    If strOldDir = String.Empty OrElse Directory.GetCreationTime(strDir) < dtmWriteDate Then
                        dtmWriteDate = Directory.GetCreationTime(strDir)
                        strOldDir = strDir
                    End If
                Next
                '一番古い経理データを削除
                Directory.Delete(strOldDir, True)
            End If
            ' Any copy failure arrives here as the exception rethrown by CopyDirectory.
            CopyDirectory(strMDBRoot, strTempDir)
            Return True
        Catch ex As Exception
            MsgBox("【データ整理前】データのバックアップに失敗しました" & vbCrLf & ex.Message, vbExclamation, "バックアップ失敗")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' フォルダーをコピーする
    ''' </summary>
    ''' <param name="sourceDirPath">コピー元のフォルダ名（フルパス</param>
    ''' <param name="destDirPath">コピー先のフォルダ名（フルパス）</param>
    Private Sub CopyDirectory(ByVal sourceDirPath As String, ByVal destDirPath As String)
        ' A missing source returns without creating the destination. An existing destination has
        ' read-only flags cleared first, so overwriting its files can succeed.
        Try
            Dim sourceDirName As String = Path.GetFileName(sourceDirPath)

            If Not System.IO.Directory.Exists(sourceDirPath) Then
                Exit Sub
            End If

            If Not System.IO.Directory.Exists(destDirPath) Then
                System.IO.Directory.CreateDirectory(destDirPath)
            Else
                '既存のフォルダは読み取り属性を解除
                RemoveReadonlyAttribute(destDirPath)
            End If


            '内包ファイルのコピー
            Dim files() As String = System.IO.Directory.GetFiles(sourceDirPath)
            For Each file As String In files
                Dim fileName As String = System.IO.Path.GetFileName(file)
                ' The copy overwrites, and the attributes are then reset to Normal, so a read-only
                ' source file does not yield a read-only backup.
                System.IO.File.Copy(file, System.IO.Path.Combine(destDirPath, fileName), True)
                System.IO.File.SetAttributes(System.IO.Path.Combine(destDirPath, fileName), System.IO.FileAttributes.Normal)
            Next

            '内包フォルダ全てに対して、コピー
            Dim folder As String
            Dim folders() As String = System.IO.Directory.GetDirectories(sourceDirPath)
            For Each folder In folders
                Dim folderName As String = System.IO.Path.GetFileName(folder)
                ' The recursion mirrors subfolders; for example mdb\sub\a.mdb becomes the
                ' destination's sub\a.mdb.
                CopyDirectory(folder, System.IO.Path.Combine(destDirPath, folderName))
            Next

        Catch ex As Exception
            ' Each recursion level wraps the inner exception again, so a deep failure carries
            ' nested messages and stack text.
            Throw New System.Exception("ファイルのコピーエラー : CopyDirectory" & vbCrLf _
                            & ex.Message.ToString() & vbCrLf _
                            & ex.StackTrace.ToString())

        End Try

    End Sub

    ''' <summary>
    ''' 再帰的に読み取り属性を解除する
    ''' </summary>
    ''' <param name="dirPath"></param>
    Public Sub RemoveReadonlyAttribute(ByVal dirPath As String)
        ' Assigning Normal replaces every attribute flag on the folder or file, not only ReadOnly.
        Try
            Dim folderInfo As New System.IO.DirectoryInfo(dirPath)
            '親の属性を外す
            If ((folderInfo.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly) Then
                folderInfo.Attributes = System.IO.FileAttributes.Normal
            End If

            Dim file As System.IO.FileInfo
            '親フォルダにあるファイルすべてに対して属性を外す
            For Each file In folderInfo.GetFiles()
                If ((file.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly) Then
                    file.Attributes = System.IO.FileAttributes.Normal
                End If
            Next

            Dim folder As String
            '子フォルダ全てに対して再帰的に自身をコールする
            For Each folder In System.IO.Directory.GetDirectories(dirPath)
                ' Recursion covers the full subtree below dirPath, folders and files alike.
                RemoveReadonlyAttribute(folder)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
