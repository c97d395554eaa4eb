' Screen that selects slip headers (ITTDSH) left-joined to their detail lines (ITTDSM) for the
' current chain and vendor codes, turns them into report rows and previews or prints them through
' ClsITZ014, then stamps the issue time on the printed headers. OnLoad reads the ITAP/ITA05
' configuration, applies control properties and fills the filter combos from ITTDSH. A print or
' preview click validates the combos, resolves the schema and report paths, builds the query with
' LPstrMakeSQL and fills dsTemp with LPblnCreateDS. Fields carry state between these steps:
' strSchemaPath must be set before LPblnCreateDS reads it, strNow is captured before the query and
' reused by LPblnUpdDSH, and dsTemp stays available to the public PrintReport. The SELECT and
' UPDATE builders rebuild the same filters from the same controls, so they must be kept in step
' for the stamp to land on the rows that were printed.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITZP.ClsITZ09A
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09F
Imports ITZP.ClsITZ09G
Imports ITZP.ClsITZ97F
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ014
Imports ITZP.ClsITZ016

''' <summary>
''' Inherits the report base, so load and closing handling start in ClsITZ016 before this form adds
''' its own steps. The two constructors differ only in whether the ITZ99Z context and ITA099 are
''' created here or handed in by the caller.
''' </summary>
Public Class ClsITA052
    Inherits ITZP.ClsITZ016 'レポートベース

    '共有変数の定義
    Private ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' Recreated at the start of each SQL build and used only for ReSNGL, which is applied to every
    ''' combo value placed inside a quoted SQL literal.
    ''' </summary>
    Private ITZ09A As ClsITZ09A
    Private ITA099 As ClsITA099
    ' レポートデータセットの保持領域
    Private strReportPath As String        ' レポートパス
    ''' <summary>
    ''' Besides naming the 1–6 row layout, this ID is also the config key the schema path is read
    ''' under, so both layouts are filled through the same schema and the A/B choice only changes
    ''' the report file.
    ''' </summary>
    Private strReportID_A As String = "RPTITA05A"
    Private strReportID_B As String = "RPTITA05B"
    ''' <summary>
    ''' Set on every print or preview click; LPblnCreateDS reads it to shape dsTemp, so it has to be
    ''' resolved before the data set is built.
    ''' </summary>
    Private strSchemaPath As String        ' スキーマパス
    ''' <summary>
    ''' Replaced with a new DataSet on each LPblnCreateDS call; the public PrintReport reuses
    ''' whatever the last build left here.
    ''' </summary>
    Public dsTemp As New DataSet        ' Reportデータセット作成用領域
    ''' <summary>
    ''' Row under construction inside the LPblnCreateDS read loop; it is added to table 0 before the
    ''' next row is started.
    ''' </summary>
    Public tempDR As DataRow
    ''' <summary>
    ''' Filled from OPTION/MAXROWS when that entry exists; because it is a field, a missing entry
    ''' leaves the value from the previous lookup, and the initial 0 matches none of the report
    ''' cases.
    ''' </summary>
    Private intMaxRows As Integer
    ''' <summary>
    ''' One timestamp for the whole print run, written to both DSH_DHK_DT and DSH_UPD_DT by
    ''' LPblnUpdDSH, so every header stamped by one click carries the same time.
    ''' </summary>
    Private strNow As String                        ' 処理実行日時
    ''' <summary>
    ''' Created only in the changed or debug mode, just before RepairDS_NSK is run over dsTemp.
    ''' </summary>
    Private ITA098 As ClsITA098

    ''' <summary>
    ''' Designer-friendly constructor: builds its own ITZ99Z context with False and a new ITA099
    ''' instead of receiving them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '有効な対象レポートをセットして、レポート設計が可能な状態にします。
        ITZ99Z = New ClsITZ99Z(False)
        ITA099 = New ClsITA099()

    End Sub

    ''' <summary>
    ''' Runtime constructor: keeps the caller's ITZ99Z, so the chain and vendor codes, configuration
    ''' and database access all come from the calling screen.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As ClsITA099)

        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '有効な対象レポートをセットして、レポート設計が可能な状態にします。
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099

    End Sub

#Region "イベント処理"

    ''' <summary>
    ''' Runs the base load first, then this screen's configuration. If the ITA05 conf file cannot be
    ''' read it returns early, leaving control properties unset, the combos unfilled and no start
    ''' entry in the operation history.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim objITZ09E As ITZP.ClsITZ09E

        'レポートベースのロードイベント
        MyBase.OnLoad(e)

        ' Local alias to the configuration helper; every property lookup below reads the first
        ' table of p_dsFuncConf keyed by this form's name.
        objITZ09E = ITZ99Z.p_ITZ09E
        '多重起動定義ファイル読み込み
        If objITZ09E.GetConfFile("ITAP", "ITA05") = False Then
            objITZ09E = Nothing
            Exit Sub
        End If

        ' Form and control properties are applied before LP_InitForm fills the combos, so the
        ' combos receive their items after their appearance is set.
        With objITZ09E
            '画面情報セット
            .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, grpSyubetsu, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, grpCriteria, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, grpReissue, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, rdoOnline, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, rdoTel, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, rdoSlctRyoho, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, rdoUnissue, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, rdoReissue, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, rdoTaisyoRyoho, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, lblSei, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, cboSei, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, lblZyusin, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, cboZyusinFrom, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, cboZyusinTo, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, lblNouhin, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, cboNouhinFrom, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, cboNouhinTo, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, lblDenNo, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, cboDenFrom, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, cboDenTo, .p_dsFuncConf.Tables(0))
        End With

        ' Drops only the local reference; the helper itself stays reachable through ITZ99Z and is
        ' used again in OnClosed.
        objITZ09E = Nothing

        ' Loads the filter combos from ITTDSH; the clear button later relies on each combo having
        ' at least one item at index 0.
        Call LP_InitForm()
        ' Forces a repaint after the combo loads before the start entry is written to the
        ' operation history.
        Refresh()

        'オペレーション履歴
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ''' <summary>
    ''' Single initialisation step kept separate from OnLoad; it only delegates to the combo loader.
    ''' </summary>
    Private Sub LP_InitForm()

        Call LPblnSetcboDate()

    End Sub

    ''' <summary>
    ''' Releases the ITAP/ITA05 configuration data loaded in OnLoad with the same two keys, then
    ''' writes the matching end entry to the operation history.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'レポートベースのクローズドイベント
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA05")

        'オペレーション履歴
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''' <summary>
    ''' Adds nothing of its own; closing is handled entirely by the report base.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

    End Sub

#End Region

#Region "ボタンクリック処理"

    ''' <summary>
    ''' ボタンクリック処理
    ''' </summary> 
    ''' <remarks>
    ''' </remarks>
    Protected Sub ctlToolBar_ButtonClick( _
                                    ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs _
) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick  'クリックされたボタンのイベントハンドラ

        ' Receives the matching config rows from each GetConfInfo call; reused for the schema,
        ' MAXROWS and report lookups, and only its first row's VALUE is read each time.
        Dim objXMLList As DataRow()

        ' True only for a preview with all seven filters blank; a print with blank filters asks
        ' for confirmation but passes False, as does any run with a filter set.
        Dim blnAllPrintFlg As Boolean
        'レポートフォーム
        Dim objReport As ClsITZ014
        Dim strReportID As String
        Dim strRootPath As String = ""

        ' One handler serves two toolbars, so the sender's control name picks the toolbar and the
        ' button index picks the action.
        Select Case CType(sender, Control).Name

            ' The exit toolbar only closes the form; the Enabled reset at the end of the handler
            ' still runs afterwards.
            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"

                ' Button positions are fixed: 0 clears the filters, 1 prints directly and 2 opens
                ' a preview.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    'クリアボタンクリック
                    Case 0

                        ' Resets to online receipts and unissued slips. The To combos hold a blank
                        ' entry of spaces at index 0, so selecting it clears the range operator as
                        ' well.
                        rdoOnline.Checked = True
                        rdoUnissue.Checked = True
                        cboSei.SelectedIndex = 0
                        cboZyusinFrom.SelectedIndex = 0
                        cboZyusinTo.SelectedIndex = 0
                        cboNouhinFrom.SelectedIndex = 0
                        cboNouhinTo.SelectedIndex = 0
                        cboDenFrom.SelectedIndex = 0
                        cboDenTo.SelectedIndex = 0

                        '印刷,印刷プレビュー
                    Case 1, 2

                        ' Trimmed text is compared, so a To combo left on its blank entry counts
                        ' as empty here.
                        If Trim(cboSei.Text) = String.Empty And Trim(cboZyusinFrom.Text) = String.Empty And _
                            Trim(cboZyusinTo.Text) = String.Empty And Trim(cboNouhinFrom.Text) = String.Empty And _
                            Trim(cboNouhinTo.Text) = String.Empty And Trim(cboDenFrom.Text) = String.Empty And _
                            Trim(cboDenTo.Text) = String.Empty Then
                            ' Direct print with no filters asks first; answering No leaves the
                            ' handler before the form is disabled, so nothing changes.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 1 Then
                                If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "出力条件を指定していません。" & ControlChars.CrLf & _
                                    "全件印刷されますがよろしいでしょうか。", Me.Text) = MsgBoxResult.No Then
                                    Exit Sub
                                End If
                            Else
                                ' Preview with no filters skips the question and marks the run as
                                ' an all-rows print for ClsITZ014.
                                blnAllPrintFlg = True
                            End If
                        Else
                            blnAllPrintFlg = False
                        End If

                        '修正日付に使用(For Y2K)
                        If Microsoft.VisualBasic.Format(Now, "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                           Mid(ITZ99Z.p_ITZ09B.GetSeireki(Microsoft.VisualBasic.Format(Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & _
                                            " " & Microsoft.VisualBasic.Format(Now, "HH:mm:ss")
                        Else
                            ' strNow is set before the validation below, so a click that then
                            ' fails validation still overwrites the previous timestamp, but
                            ' nothing is stamped with it.
                            strNow = Microsoft.VisualBasic.Format(Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        '引数チェック
                        If LPblnDataCheck() = False Then Exit Sub

                        'スキーマパスの取得
                        strReportID = strReportID_A
                        ' The schema is always looked up under report A's ID and REPORT/SCHEMA in
                        ' the system config; if no entry is found the path stays empty and message
                        ' 5 stops the run further down.
                        strSchemaPath = String.Empty
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), objXMLList) Then
                            ' The config VALUE is a path relative to the schema root in ITZ99Z and
                            ' is combined with it below.
                            strRootPath = objXMLList(0).Item("VALUE")
                            'スキーマ
                            If Not IsDbNull(strRootPath) Then
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strRootPath)
                            End If
                        End If

                        'レポートパスの取得(Mode=2:Debug or Mode=3:Changed)
                        With ITZ99Z
                            ' In the changed or debug mode the report path and ID come from
                            ' DenSet_Val entries instead of MAXROWS, and debug mode also shows the
                            ' resolved schema path, report path and ID in a message box.
                            If .DenSet_Val("Mode") = .Changed_DenSet_Flg Or .DenSet_Val("Mode") = .Debag_Flg Then
                                strReportPath = String.Empty
                                strRootPath = .DenSet_Val("Rpt")
                                'レポート
                                If Not IsDbNull(strRootPath) Then
                                    strReportPath = .Combine(.p_strReportPath, strRootPath)
                                End If
                                strReportID = Nothing
                                strReportID = .DenSet_Val("Rpt_ID")
                                If .DenSet_Val("Mode") = .Debag_Flg Then
                                    MsgBox("ClsITA052-1" & ControlChars.CrLf & _
                                           "スキーマPath：" & strSchemaPath.ToString & ControlChars.CrLf & _
                                           "レポートPath：" & strReportPath.ToString & ControlChars.CrLf & _
                                           "レポートID：" & strReportID.ToString)
                                End If
                            Else
                                ' Normal mode picks the layout from MAXROWS: 1 to 6 gives report
                                ' A, 7 to 9 gives report B. For example a VALUE of 8 gives Val 8
                                ' and RPTITA05B; 10 or more, 0 or a negative value choose no ID
                                ' here, and the lookup below runs with strReportID still Nothing.
                                strReportID = Nothing

                                'コンフィグ情報から動的に判断するように変更。2001.12.23
                                With ITZ99Z.p_ITZ09E
                                    If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), objXMLList) Then
                                        ' Val reads leading digits and yields 0 for non-numeric
                                        ' text, so a malformed entry behaves like a missing layout
                                        ' choice.
                                        intMaxRows = Val(objXMLList(0)("VALUE"))
                                    End If
                                End With

                                '行数によって印刷レポートを変更する。
                                ' 1〜6 IS リポートＡを適用
                                ' 7〜9 IS リポートＢを適用
                                '  10 >= IS リポートＣを適用

                                'ページ記述言語設定定義ファイルから該当レポートのレポートパスを
                                'セット

                                Select Case intMaxRows
                                    Case 1 To 6
                                        '１〜６行用のレポート
                                        strReportID = strReportID_A
                                    Case 7 To 9
                                        '７〜９行用のレポート
                                        strReportID = strReportID_B
                                    Case Is >= 10 '10行用のレポートは、[B]で使用して良い。
                                        'Ｇ商品のT行数分レポート
                                End Select
                                ' The report file path is read under the chosen ID and
                                ' REPORT/REPORT; an unknown ID leaves it empty.
                                strReportPath = String.Empty
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), objXMLList) Then
                                    strRootPath = objXMLList(0).Item("VALUE")
                                    'レポート
                                    If Not IsDbNull(strRootPath) Then
                                        strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strRootPath)
                                    End If
                                End If
                            End If
                            ' Report path is checked before schema path, so when both are missing
                            ' only message 4 is shown; either failure leaves before the form is
                            ' disabled.
                            If strReportPath = String.Empty Then
                                .p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                                Exit Sub
                            End If
                            If strSchemaPath = String.Empty Then
                                .p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                                Exit Sub
                            End If
                        End With

                        'データセット作成
                        If LPblnCreateDS(LPstrMakeSQL) = False Then Exit Sub

                        ' Reached only when LPblnCreateDS added at least one row to dsTemp, so the
                        ' debug count below is never zero.
                        With ITZ99Z
                            If .DenSet_Val("Mode") = .Debag_Flg Then
                                MsgBox("ClsITA052-2" & ControlChars.CrLf & _
                                       "明細行総数は" & dsTemp.Tables(0).Rows.Count.ToString & "行")
                            End If

                            ' In the changed or debug mode RepairDS_NSK reworks dsTemp before
                            ' printing; a False result only shows message 91 and printing
                            ' continues, and any exception is shown as text and swallowed.
                            If .DenSet_Val("Mode") = .Changed_DenSet_Flg Or .DenSet_Val("Mode") = .Debag_Flg Then
                                Try
                                    ITA098 = New ClsITA098(ITZ99Z)
                                    If ITA098.RepairDS_NSK(dsTemp) = False Then
                                        .p_ITZ09C.ShowMsgBox(91, "正常に伝票発行を行なえませんでした", Me.Text)
                                    End If
                                Catch ex As Exception
                                    MsgBox(ex.ToString)
                                End Try
                            End If
                        End With

                        '印刷制御ボタン無効
                        Me.Enabled = False


                        ' The form was disabled just above, so no second click can start another
                        ' run while the report is open; it is re-enabled at the end of the
                        ' handler.
                        objReport = New ClsITZ014(ITZ99Z, blnAllPrintFlg) 'レポートフォームのインスタンス化

                        'レポートフォームのセット
                        objReport.PrepareReport(strReportPath, strReportID, dsTemp)

                        ' Preview blocks in ShowDialog; afterwards p_ITZ014_IsPrinted tells
                        ' whether the operator actually printed from the preview.
                        If ctlToolBar.Buttons.IndexOf(e.Button) = 2 Then
                            objReport.ShowDialog() 'レポートプレビューの表示 

                            ' The issue time is stamped only after a real print and only when
                            ' unissued slips were part of the selection (unissued or both). A
                            ' reissue-only run leaves existing stamps untouched.
                            If ITZ99Z.p_ITZ014_IsPrinted = True And (rdoUnissue.Checked Or rdoTaisyoRyoho.Checked) Then
                                If LPblnUpdDSH() = False Then
                                    'メッセージの表示
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                                End If
                            End If
                        Else
                            ' Direct print follows the same stamping rule as a print made from the
                            ' preview.
                            objReport.PrintReport()

                            If ITZ99Z.p_ITZ014_IsPrinted = True And (rdoUnissue.Checked Or rdoTaisyoRyoho.Checked) Then
                                If LPblnUpdDSH() = False Then
                                    'メッセージの表示
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                                End If
                            End If
                        End If

                        ' Releases this run's report form; each click builds a new one.
                        objReport = Nothing
                End Select

        End Select

        '印刷制御ボタン有効
        Me.Enabled = True

    End Sub

#End Region

#Region "引数チェック"
    ''' <summary>
    ''' Checks the three From/To pairs and returns True only when none failed. Each failing control
    ''' gets its message in Tag and is collected, and SetCtlError marks the whole collection in one
    ''' call.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean

        ' Collects the controls that fail validation; the same control can be added once per rule
        ' it breaks.
        Dim tabControls As New Collection


        ' Clears the marks from a previous attempt first, so only controls failing this time end
        ' up flagged.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSei)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboZyusinFrom)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboZyusinTo)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhinFrom)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhinTo)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboDenFrom)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboDenTo)

        '**** 受信日 ****
        If cboZyusinFrom.Text.Trim = "" Then
            ' A To of のみ, 以前 or 以降 needs a From value to apply to. A To holding an actual value
            ' with an empty From passes, and the query then matches that To value alone.
            If cboZyusinTo.Text.Trim <> "" Then
                If cboZyusinTo.Text = "のみ" Or _
                  cboZyusinTo.Text = "以前" Or _
                  cboZyusinTo.Text = "以降" Then
                    cboZyusinFrom.Tag = "日付を選択してください。"
                    tabControls.Add(cboZyusinFrom)
                End If
            End If
        Else
            If cboZyusinTo.Text.Trim <> "" Then

                ' Compared as text, which orders correctly only for the fixed-width values the
                ' combos supply; a reversed pair flags both controls.
                If cboZyusinFrom.Text > cboZyusinTo.Text Then
                    cboZyusinFrom.Tag = "日付の整合性に誤りがあります"
                    tabControls.Add(cboZyusinFrom)
                    tabControls.Add(cboZyusinTo)
                End If
            End If
        End If

        '**** 指定納品日 ****
        If cboNouhinFrom.Text.Trim = "" Then
            If cboNouhinTo.Text.Trim <> "" Then
                If cboNouhinTo.Text = "のみ" Or _
                  cboNouhinTo.Text = "以前" Or _
                  cboNouhinTo.Text = "以降" Then
                    cboNouhinFrom.Tag = "日付を選択してください。"
                    tabControls.Add(cboNouhinFrom)
                End If
            End If
        Else
            If cboNouhinTo.Text.Trim <> "" Then
                ' The delivery-date combos supply eight-digit zero-padded text, so a text
                ' comparison here gives the same order as comparing the numbers.
                If cboNouhinFrom.Text > cboNouhinTo.Text Then
                    cboNouhinFrom.Tag = "日付の整合性に誤りがあります"
                    tabControls.Add(cboNouhinFrom)
                    tabControls.Add(cboNouhinTo)
                End If
            End If
        End If

        '**** 伝票番号 ****
        If cboDenFrom.Text.Trim = "" Then
            If cboDenTo.Text.Trim <> "" Then
                If cboDenTo.Text = "のみ" Or _
                  cboDenTo.Text = "以前" Or _
                  cboDenTo.Text = "以降" Then
                    cboDenFrom.Tag = "伝票番号を選択してください。"
                    tabControls.Add(cboDenFrom)
                End If
            End If
        Else
            If cboDenTo.Text.Trim <> "" Then
                ' Slip numbers are compared as text, so with unequal widths a From of 99 against a
                ' To of 100 is rejected, because the character 9 sorts after 1.
                If cboDenFrom.Text > cboDenTo.Text Then
                    cboDenFrom.Tag = "条件指定の整合性に誤りがあります"
                    tabControls.Add(cboDenFrom)
                    tabControls.Add(cboDenTo)
                End If
            End If
        End If

        ' Called even when nothing failed, so the cleared state is applied consistently.
        ITZ99Z.p_ITZ09C.SetCtlError(tabControls)
        If tabControls.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
#End Region

#Region "データセット作成"

    ''' <summary>
    ''' Builds the SELECT for the report. The join uses eight key columns shared by header and
    ''' detail, and because it is a LEFT JOIN a header without detail lines still yields one row
    ''' with empty detail columns. The ORDER BY at the end is what LPblnCreateDS relies on to keep
    ''' each slip's lines together.
    ''' </summary>
    Private Function LPstrMakeSQL() As String

        ' A fresh helper is made for each build, so nothing from the previous query string carries
        ' over.
        ITZ09A = Nothing

        'SQLの編集
        ITZ09A = New ITZP.ClsITZ09A
        Dim strSQL As String = "SELECT "

        strSQL = strSQL & " ITTDSH.DSH_TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_SYA_NM, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_HAT_DT, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_SEI_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_HSI_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_SEI_KANA, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_MSE_KANA, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_BUN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_NOS_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_NOS_NM, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_REN_NO, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_NTS_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_BST_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_JUN_KANA, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_NDN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_NSK_MSG, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_TNS_JUS, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_NBA_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_TNH_DT, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_TA_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_MSG, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_KTO_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_SYA_KANA, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_SSG_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_DAT_DT, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_ADD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_TEL_DT, " & vbCrLf
        strSQL = strSQL & " ITTDSH.DSH_ROT_KBN, " & vbCrLf

        strSQL = strSQL & " ITTDSM.DSM_GYO_NO, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_HSH_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_SHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_SHO_KANA, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_IRO_KANA, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_IRISU, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_SIZ_KANA, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_HTN_SU, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_EDI_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_BAN_SU, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_HTN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_SU, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_EDI_SU, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_SEI_GEN, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_GEN_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_EDI_GNK, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_SEI_GNK, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_GEN_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_BAI_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_BAI_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDSM.DSM_EDI_BIK " & vbCrLf
        ' Detail rows are matched on every key column the header shares with them, including the
        ' delivery date.
        strSQL = strSQL & " FROM ITTDSH LEFT JOIN ITTDSM " & vbCrLf
        strSQL = strSQL & " ON  (ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO) " & vbCrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT) " & vbCrLf
        ' Chain and vendor codes come from the ITZ99Z context, so only the logged-in pair's slips
        ' are ever selected.
        strSQL = strSQL & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf

        ' Fixed filter also used by the UPDATE and by every combo query.
        strSQL = strSQL & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbCrLf

        '受注形態によって抽出条件を追加
        If rdoOnline.Checked = True Then
            ' Online receipts need a receive date and no phone date; phone receipts need the
            ' reverse; the "both" choice adds no condition.
            strSQL = strSQL & " AND ITTDSH.DSH_RCV_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & " AND ITTDSH.DSH_TEL_DT IS NULL " & vbCrLf
        ElseIf rdoTel.Checked = True Then
            strSQL = strSQL & " AND ITTDSH.DSH_RCV_DT IS NULL " & vbCrLf
            strSQL = strSQL & " AND ITTDSH.DSH_TEL_DT IS NOT NULL " & vbCrLf
        ElseIf rdoSlctRyoho.Checked = True Then
            'SLCT区分での制御は無しにする
        End If

        '抽出対象によって抽出条件を追加
        If rdoUnissue.Checked = True Then
            '未発行のみ
            strSQL = strSQL & " AND ITTDSH.DSH_DHK_DT IS NULL " & vbCrLf
        ElseIf rdoReissue.Checked = True Then
            '発行済みのみ
            strSQL = strSQL & " AND ITTDSH.DSH_DHK_DT IS NOT NULL " & vbCrLf
        ElseIf rdoTaisyoRyoho.Checked = True Then
            'SLCT区分での制御は無しにする
            '両方
        End If

        '抽出条件の追加

        If Not Trim(cboSei.Text) = "" Then
            ' The combo text is expected as "code:name": the part before the first colon is
            ' matched to DSH_HSI_CD and the second part to DSH_SEI_NM, so text without a colon
            ' raises an out-of-range error at index 1.
            strSQL = strSQL & " AND ITTDSH.DSH_HSI_CD = '" & ITZ09A.ReSNGL(Trim(cboSei.Text.Split(":")(0))) & "'" & vbCrLf
            strSQL = strSQL & " AND ITTDSH.DSH_SEI_NM = '" & ITZ09A.ReSNGL(Trim(cboSei.Text.Split(":")(1))) & "'" & vbCrLf
        End If

        ' Receive-date filter works on text: it formats DSH_RCV_DT when DSH_ADD_KBN is '2' and
        ' DSH_TEL_DT otherwise, matching the values the combo was filled with. A To of のみ gives
        ' equality, 以前 gives <=, 以降 gives >=, any other To gives BETWEEN From and To, and a lone
        ' From or lone To gives equality.
        If Not Trim(cboZyusinFrom.Text) = "" Then
            If Not Trim(cboZyusinTo.Text) = "" Then
                Select Case Trim(cboZyusinTo.Text)
                    Case "のみ"
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                        strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinFrom.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以前"
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') <= "
                        strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinFrom.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以降"
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') >= "
                        strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinFrom.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case Else
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') BETWEEN "
                        strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinFrom.Text.Trim) & "','yyyyMMdd hh:mm') AND "
                        strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinTo.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
                End Select
            Else
                strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinFrom.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        ElseIf Not Trim(cboZyusinTo.Text) = "" Then
            strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
            strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinTo.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
        End If

        ' Delivery date is compared as a number: Val turns the padded combo text back into a
        ' number, for example "00012345" becomes 12345, and non-numeric text becomes 0.
        If Not Trim(cboNouhinFrom.Text) = "" Then
            If Not Trim(cboNouhinTo.Text) = "" Then
                Select Case Trim(cboNouhinTo.Text)
                    Case "のみ"
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT = " & Val(cboNouhinFrom.Text.Trim) & vbCrLf
                    Case "以前"
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT <= " & Val(cboNouhinFrom.Text.Trim) & vbCrLf
                    Case "以降"
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT >= " & Val(cboNouhinFrom.Text.Trim) & vbCrLf
                    Case Else
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT BETWEEN " & Val(cboNouhinFrom.Text.Trim) & " AND " & Val(cboNouhinTo.Text.Trim) & vbCrLf
                End Select
            Else
                strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT = " & Val(cboNouhinFrom.Text.Trim) & vbCrLf
            End If
        ElseIf Not Trim(cboNouhinTo.Text) = "" Then
            strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT = " & Val(cboNouhinTo.Text.Trim) & vbCrLf
        End If

        ' Slip number is compared as quoted text after ReSNGL, with the same operator words as the
        ' date filters.
        If Not Trim(cboDenFrom.Text) = "" Then
            If Not Trim(cboDenTo.Text) = "" Then
                Select Case Trim(cboDenTo.Text)
                    Case "のみ"
                        strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO = '" & ITZ09A.ReSNGL(cboDenFrom.Text.Trim) & "'" & vbCrLf
                    Case "以前"
                        strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO <= '" & ITZ09A.ReSNGL(cboDenFrom.Text.Trim) & "'" & vbCrLf
                    Case "以降"
                        strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO >= '" & ITZ09A.ReSNGL(cboDenFrom.Text.Trim) & "'" & vbCrLf
                    Case Else
                        strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO BETWEEN '" & ITZ09A.ReSNGL(cboDenFrom.Text.Trim) & "' AND '" & ITZ09A.ReSNGL(cboDenTo.Text.Trim) & "'" & vbCrLf
                End Select
            Else
                strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO = '" & ITZ09A.ReSNGL(cboDenFrom.Text.Trim) & "'" & vbCrLf
            End If
        ElseIf Not Trim(cboDenTo.Text) = "" Then
            strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO = '" & ITZ09A.ReSNGL(cboDenTo.Text.Trim) & "'" & vbCrLf
        End If

        ' Logically deleted headers are excluded last, after every user filter.
        strSQL = strSQL & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        ' Sorting by store, then slip number, then line number keeps each slip's lines contiguous,
        ' which the slip-change check in LPblnCreateDS depends on.
        strSQL = strSQL & " ORDER BY ITTDSH.DSH_MSE_CD, ITTDSH.DSH_DEN_NO, ITTDSM.DSM_GYO_NO" & vbCrLf

        Return strSQL

    End Function

    ''' <summary>
    ''' Reads the query rows into table 0 of a schema-shaped dsTemp, one report row per result row.
    ''' While reading it tracks, per slip, whether any line's DSM_SU differs from DSM_EDI_SU and
    ''' then marks that slip's first row with RA05B_TEI_KBN "1". Returns True with at least one row;
    ''' shows message 10 and returns False when nothing matched, and returns False when the reader
    ''' could not be opened.
    ''' </summary>
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean

        Dim intTempCnt As Integer = 0
        Dim ObjXMLList As DataRow()
        Dim blnWareki As Boolean
        Dim strSaveDenNo As String = ""
        Dim blnTeiKbn As Boolean = False
        Dim intFstRowCnt As Integer = 0

        '和暦使用フラグの取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("WSHENKAN", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), ObjXMLList) Then
            ' The VALUE is converted to Boolean implicitly, since Option Strict is off; without a
            ' WSHENKAN entry dates stay in the plain eight-digit form.
            blnWareki = ObjXMLList(0)("VALUE")
        Else
            blnWareki = False
        End If

        'データセットのクリア
        dsTemp = Nothing
        ' Built fresh on every call so rows from a previous run never mix in; ReadXmlSchema
        ' supplies the RA05B_* columns the assignments below rely on.
        dsTemp = New DataSet
        dsTemp.ReadXmlSchema(strSchemaPath)

        With ITZ99Z.p_ITZ09D
            '明細行のデータセット作成
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do Until .p_oleRdr.Read = False
                    '07/02/01 For Change with Y2K
                    tempDR = dsTemp.Tables(0).NewRow                            '新規行
                    ' Vendor code and name come from the context rather than the query, so every
                    ' row carries the same pair.
                    tempDR.Item("RA05B_TRI_CD") = ITZ99Z.p_strVenderCD          '取引先コード
                    tempDR.Item("RA05B_TRI_NM") = ITZ99Z.p_strVenderNM          '取引先名
                    tempDR.Item("RA05B_SYA_CD") = .GetString(.p_oleRdr, "DSH_SYA_CD")       '社コード
                    tempDR.Item("RA05B_SYA_NM") = .GetString(.p_oleRdr, "DSH_SYA_NM")       '社名称
                    ' Null delivery dates become empty text; otherwise the number is padded to
                    ' eight digits, so 1234 becomes "00001234", and converted by GetWareki when
                    ' the WSHENKAN flag is on.
                    If IsDbNull(.p_oleRdr("DSH_NOU_DT")) = True Then
                        tempDR.Item("RA05B_NOU_DT") = String.Empty             '納品日
                    Else
                        If blnWareki = True Then
                            tempDR.Item("RA05B_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(Microsoft.VisualBasic.Format(.p_oleRdr("DSH_NOU_DT"), "00000000"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))            '納品日
                        Else
                            tempDR.Item("RA05B_NOU_DT") = Microsoft.VisualBasic.Format(.p_oleRdr("DSH_NOU_DT"), "00000000")            '納品日
                        End If
                    End If
                    ' Order date follows the same null, padding and conversion rules as the
                    ' delivery date.
                    If IsDbNull(.p_oleRdr("DSH_HAT_DT")) = True Then
                        tempDR.Item("RA05B_HAT_DT") = String.Empty             '発注日
                    Else
                        If blnWareki = True Then
                            tempDR.Item("RA05B_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(Microsoft.VisualBasic.Format(.p_oleRdr("DSH_HAT_DT"), "00000000"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))          '発注日
                        Else
                            tempDR.Item("RA05B_HAT_DT") = Microsoft.VisualBasic.Format(.p_oleRdr("DSH_HAT_DT"), "00000000")          '発注日
                        End If
                    End If
                    tempDR.Item("RA05B_SEI_CD") = .GetString(.p_oleRdr, "DSH_SEI_CD")       '請求先コード
                    tempDR.Item("RA05B_HSI_CD") = .GetString(.p_oleRdr, "DSH_HSI_CD")       '法人市コード
                    tempDR.Item("RA05B_MSE_CD") = .GetString(.p_oleRdr, "DSH_MSE_CD")       '店コード
                    tempDR.Item("RA05B_SEI_KANA") = .GetString(.p_oleRdr, "DSH_SEI_KANA")  '請求先名
                    tempDR.Item("RA05B_MSE_KANA") = .GetString(.p_oleRdr, "DSH_MSE_KANA")  '店名
                    tempDR.Item("RA05B_BUN_CD") = .GetString(.p_oleRdr, "DSH_BUN_CD")       '分類コード
                    tempDR.Item("RA05B_DEN_KBN") = .GetString(.p_oleRdr, "DSH_DEN_KBN")    '伝票区分
                    tempDR.Item("RA05B_NOS_CD") = .GetString(.p_oleRdr, "DSH_NOS_CD")      '納品所コード
                    tempDR.Item("RA05B_NOS_NM") = .GetString(.p_oleRdr, "DSH_NOS_NM")      '納品所名
                    tempDR.Item("RA05B_DEN_NO") = .GetString(.p_oleRdr, "DSH_DEN_NO")      '伝票番号
                    tempDR.Item("RA05B_REN_NO") = .GetString(.p_oleRdr, "DSH_REN_NO")      '連番
                    tempDR.Item("RA05B_NTS_CD") = .GetString(.p_oleRdr, "DSH_NTS_CD")        '入力担当者
                    tempDR.Item("RA05B_BST_CD") = .GetString(.p_oleRdr, "DSH_BST_CD")        '分析先コード
                    tempDR.Item("RA05B_JUN_KANA") = .GetString(.p_oleRdr, "DSH_JUN_KANA") '変換用分析コード
                    tempDR.Item("RA05B_GYO_NO") = .GetInt(.p_oleRdr, "DSM_GYO_NO")         '行数
                    tempDR.Item("RA05B_JAN_CD") = .GetString(.p_oleRdr, "DSM_JAN_CD")      'JANコード
                    tempDR.Item("RA05B_HSH_CD") = .GetString(.p_oleRdr, "DSM_HSH_CD")      '変換後商品コード
                    tempDR.Item("RA05B_SHO_CD") = .GetString(.p_oleRdr, "DSM_SHO_CD")      '商品コード
                    tempDR.Item("RA05B_SHO_KANA") = .GetString(.p_oleRdr, "DSM_SHO_KANA")  '商品名(カナ)
                    tempDR.Item("RA05B_IRO_KANA") = .GetString(.p_oleRdr, "DSM_IRO_KANA")      '商品名(色)
                    tempDR.Item("RA05B_IRISU") = .GetInt(.p_oleRdr, "DSM_IRISU")          '入数
                    tempDR.Item("RA05B_SIZ_KANA") = .GetString(.p_oleRdr, "DSM_SIZ_KANA") '商品名(サイズ)
                    tempDR.Item("RA05B_HTN_SU") = .GetInt(.p_oleRdr, "DSM_HTN_SU")        '発注数量
                    '電話受注は、はじめから限度数で起票されるため、変換後の数量項目には発注数量を入れる
                    If .GetString(.p_oleRdr, "DSH_ADD_KBN") = "2" Then
                        tempDR.Item("RA05B_EDI_TAN") = .GetInt(.p_oleRdr, "DSM_EDI_TAN")  '変換後単位
                    Else
                        tempDR.Item("RA05B_EDI_TAN") = .GetInt(.p_oleRdr, "DSM_HTN_SU")  '変換後単位
                    End If
                    tempDR.Item("RA05B_BAN_SU") = .GetInt(.p_oleRdr, "DSM_BAN_SU")        '伴数量
                    tempDR.Item("RA05B_HTN_KBN") = .GetString(.p_oleRdr, "DSM_HTN_KBN")  '発注区分
                    tempDR.Item("RA05B_SU") = .GetDouble(.p_oleRdr, "DSM_SU")             '数量
                    '電話受注は、はじめから限度数で起票されるため、変換後の数量項目には発注数量を入れる
                    If .GetString(.p_oleRdr, "DSH_ADD_KBN") = "2" Then
                        tempDR.Item("RA05B_EDI_SU") = .GetDouble(.p_oleRdr, "DSM_EDI_SU")     '変換後数量
                    Else
                        tempDR.Item("RA05B_EDI_SU") = .GetDouble(.p_oleRdr, "DSM_SU")     '変換後数量
                    End If
                    tempDR.Item("RA05B_SEI_GEN") = .GetDouble(.p_oleRdr, "DSM_SEI_GEN")  '政策原価
                    tempDR.Item("RA05B_GEN_TAN") = .GetDouble(.p_oleRdr, "DSM_GEN_TAN")  '原単価
                    '電話受注は、はじめから限度数で起票されるため、変換後の金額項目には政策原価を入れる
                    If .GetString(.p_oleRdr, "DSH_ADD_KBN") = "2" Then
                        tempDR.Item("RA05B_EDI_GNK") = .GetDouble(.p_oleRdr, "DSM_EDI_GNK")  '変換後原単価
                    Else
                        tempDR.Item("RA05B_EDI_GNK") = .GetDouble(.p_oleRdr, "DSM_SEI_GNK")  '変換後原単価
                    End If
                    tempDR.Item("RA05B_SEI_GNK") = .GetDouble(.p_oleRdr, "DSM_SEI_GNK")  '政策単価
                    tempDR.Item("RA05B_GEN_GAK") = .GetDouble(.p_oleRdr, "DSM_GEN_GAK")  '原価額
                    tempDR.Item("RA05B_BAI_TAN") = .GetDouble(.p_oleRdr, "DSM_BAI_TAN")  '売単価
                    tempDR.Item("RA05B_BAI_GAK") = .GetDouble(.p_oleRdr, "DSM_BAI_GAK")  '売上額
                    '電話受注は、はじめから限度数で起票されるため、変換後の売上額と政策原価は同じ金額を設定する
                    If .GetString(.p_oleRdr, "DSH_ADD_KBN") = "2" Then
                        tempDR.Item("RA05B_EDI_BIK") = .GetDouble(.p_oleRdr, "DSM_EDI_BIK")  '変換後売上額
                    Else
                        tempDR.Item("RA05B_EDI_BIK") = .GetDouble(.p_oleRdr, "DSM_BAI_GAK")  '変換後売上額
                    End If
                    tempDR.Item("RA05B_NDN_KBN") = .GetString(.p_oleRdr, "DSH_NDN_KBN")  '入力伝票区分
                    tempDR.Item("RA05B_NSK_MSG") = .GetString(.p_oleRdr, "DSH_NSK_MSG")  '入出荷メッセージ
                    tempDR.Item("RA05B_TNS_JUS") = .GetString(.p_oleRdr, "DSH_TNS_JUS")  '問い合わせ番号　2.0追加　99.07.02
                    tempDR.Item("RA05B_NBA_CD") = .GetString(.p_oleRdr, "DSH_NBA_CD")    '入力場所Flag　2.0追加　99.07.02
                    ' Unlike the delivery and order dates, this date is padded without a null
                    ' check or calendar conversion.
                    tempDR.Item("RA05B_TNH_DT") = Microsoft.VisualBasic.Format(.p_oleRdr("DSH_TNH_DT"), "00000000")      '訂正_納品日　2.0追加　99.07.02
                    tempDR.Item("RA05B_TA_KBN") = .GetString(.p_oleRdr, "DSH_TA_KBN")    '他区分　2.0追加　99.07.02
                    tempDR.Item("RA05B_MSG") = .GetString(.p_oleRdr, "DSH_MSG")          'メッセージ　2.0追加　99.07.02
                    tempDR.Item("RA05B_KTO_CD") = .GetString(.p_oleRdr, "DSH_KTO_CD")    '加盟店コード　2.0追加　99.07.02
                    tempDR.Item("RA05B_SYA_KANA") = .GetString(.p_oleRdr, "DSH_SYA_KANA") '社カナ NO.508 99.09.16
                    tempDR.Item("RA05B_SSG_KBN") = .GetString(.p_oleRdr, "DSH_SSG_KBN")  '詳細区分 NO.507 99.09.16

                    'ONLINE
                    '電話受注時は ﾃﾞｰﾀ登録日時を変換後受注日、入力日時を変換後受信日に設定する。
                    If .GetString(.p_oleRdr, "DSH_ADD_KBN") = "2" Then
                        tempDR.Item("RA05B_DAT_DT") = Microsoft.VisualBasic.Format(.p_oleRdr("DSH_DAT_DT"), "00000000")
                    Else
                        'TEL
                        'データセット設定時和暦使用に変更
                        If Microsoft.VisualBasic.Format(Now, "yyyy").Length < 4 Then
                            tempDR.Item("RA05B_DAT_DT") = Microsoft.VisualBasic.Format( _
                            CDate(ITZ99Z.p_ITZ09B.EditDateSrash( _
                            ITZ99Z.p_ITZ09B.GetSeireki( _
                                Microsoft.VisualBasic.Format( _
                                    CDate(.GetString(.p_oleRdr, "DSH_TEL_DT")), _
                                    "yyyyMMdd" _
                                ) _
                                , ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0) _
                            ) _
                            )), "yyyyMMdd")
                        Else
                            'データセット設定時和暦使用に変更
                            tempDR.Item("RA05B_DAT_DT") = Microsoft.VisualBasic.Format( _
                            CDate(.GetString(.p_oleRdr, "DSH_TEL_DT")) _
                            , "yyyyMMdd")
                        End If
                    End If
                    ' Every row starts at "0"; only the first row of a slip with a quantity change
                    ' is later raised to "1".
                    tempDR.Item("RA05B_TEI_KBN") = "0"                                  'NO.836 2001/02/10 追加
                    '配信番号をセットする。
                    tempDR.Item("RA05B_YOBI1") = .GetString(.p_oleRdr, "DSH_ROT_KBN")    'No.692 2000/02/05 2.0A追加
                    tempDR.Item("RA05B_YOBI2") = ""
                    tempDR.Item("RA05B_YOBI3") = ""

                    ' After the Add below, the new row sits at index intTempCnt - 1, which is how
                    ' the slip's first row is remembered.
                    intTempCnt += 1                                 '件数カウント

                    'データセットに行追加
                    dsTemp.Tables(0).Rows.Add(tempDR)

                    '改頁
                    If .GetString(.p_oleRdr, "DSH_DEN_NO") <> strSaveDenNo Then

                        strSaveDenNo = .GetString(.p_oleRdr, "DSH_DEN_NO")

                        If blnTeiKbn = True Then
                            dsTemp.Tables(0).Rows(intFstRowCnt).Item("RA05B_TEI_KBN") = "1"
                        End If
                        blnTeiKbn = False
                        intFstRowCnt = intTempCnt - 1
                    End If

                    ' Checked after the slip-change step, so a difference on a slip's first line
                    ' counts toward that slip and not the previous one.
                    If .GetDouble(.p_oleRdr, "DSM_SU") <> .GetDouble(.p_oleRdr, "DSM_EDI_SU") Then
                        blnTeiKbn = True
                    End If
                Loop
                ' The last slip has no following slip number to trigger the mark, so it is flushed
                ' here after the loop.
                If blnTeiKbn = True Then
                    dsTemp.Tables(0).Rows(intFstRowCnt).Item("RA05B_TEI_KBN") = "1"
                End If
                ' The reader is shared through ITZ99Z.p_ITZ09D, so it is closed and cleared before
                ' leaving.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' An empty result is reported here, which is why the caller only needs to test the
                ' Boolean.
                If intTempCnt = 0 Then
                    '対象データ０件の警告メッセージを表示
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    Return False
                Else
                    Return True
                End If
            Else
                ' Open failed: the close is attempted with any exception ignored, and the function
                ' ends without a Return, so it yields the default False.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch
                End Try
            End If

        End With

    End Function

    ''' <summary>
    ''' Stamps DSH_DHK_DT and DSH_UPD_DT on ITTDSH headers using the same chain, vendor,
    ''' receipt-type, member, date and slip filters as LPstrMakeSQL. Since the form stays disabled
    ''' from before the report until the handler ends, the controls still hold the values the query
    ''' used. Returns the Execute result.
    ''' </summary>
    Private Function LPblnUpdDSH() As Boolean

        ITZ09A = Nothing

        ITZ09A = New ITZP.ClsITZ09A

        Dim strSQL As String = "UPDATE ITTDSH SET "
        ' strNow goes in as quoted text; it was fixed before the query ran, so the stamp shows
        ' when the run started rather than when printing finished.
        strSQL = strSQL & "DSH_DHK_DT = '" & strNow & "',"
        strSQL = strSQL & "DSH_UPD_DT = '" & strNow & "'"

        strSQL = strSQL & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        ' Same fixed filters as the SELECT; the detail table is not updated.
        strSQL = strSQL & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbCrLf

        '受注形態によって抽出条件を追加
        If rdoOnline.Checked = True Then
            ' Receipt-type conditions mirror LPstrMakeSQL line for line; a change to one builder
            ' has to be copied to the other.
            strSQL = strSQL & " AND ITTDSH.DSH_RCV_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & " AND ITTDSH.DSH_TEL_DT IS NULL " & vbCrLf
        ElseIf rdoTel.Checked = True Then
            strSQL = strSQL & " AND ITTDSH.DSH_RCV_DT IS NULL " & vbCrLf
            strSQL = strSQL & " AND ITTDSH.DSH_TEL_DT IS NOT NULL " & vbCrLf
        ElseIf rdoSlctRyoho.Checked = True Then
            'SLCT区分での制御は無しにする
        End If

        ' Always limited to unissued headers, whatever the issue radio says, so with "both"
        ' selected already issued slips keep their first issue time.
        strSQL = strSQL & " AND ITTDSH.DSH_DHK_DT IS NULL " & vbCrLf

        '抽出条件の追加
        If Not Trim(cboSei.Text) = "" Then
            ' As in the select, the member co-op filter here matches both the code and the name.
            strSQL = strSQL & " AND ITTDSH.DSH_HSI_CD = '" & ITZ09A.ReSNGL(Trim(cboSei.Text.Split(":")(0))) & "'" & vbCrLf
            strSQL = strSQL & " AND ITTDSH.DSH_SEI_NM = '" & ITZ09A.ReSNGL(Trim(cboSei.Text.Split(":")(1))) & "'" & vbCrLf
        End If

        ' Receive-date filter copied from the SELECT with the same operator words and the same
        ' RCV_DT/TEL_DT choice by DSH_ADD_KBN.
        If Not Trim(cboZyusinFrom.Text) = "" Then
            If Not Trim(cboZyusinTo.Text) = "" Then
                Select Case Trim(cboZyusinTo.Text)
                    Case "のみ"
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                        strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinFrom.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以前"
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') <= "
                        strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinFrom.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以降"
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') >= "
                        strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinFrom.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case Else
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') BETWEEN "
                        strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinFrom.Text.Trim) & "','yyyyMMdd hh:mm') AND "
                        strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinTo.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
                End Select
            Else
                strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinFrom.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        ElseIf Not Trim(cboZyusinTo.Text) = "" Then
            strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
            strSQL = strSQL & "Format('" & ITZ09A.ReSNGL(cboZyusinTo.Text.Trim) & "','yyyyMMdd hh:mm')" & vbCrLf
        End If

        ' Delivery-date filter copied from the SELECT, again using Val on the padded combo text.
        If Not Trim(cboNouhinFrom.Text) = "" Then
            If Not Trim(cboNouhinTo.Text) = "" Then
                Select Case Trim(cboNouhinTo.Text)
                    Case "のみ"
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT = " & Val(cboNouhinFrom.Text.Trim) & vbCrLf
                    Case "以前"
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT <= " & Val(cboNouhinFrom.Text.Trim) & vbCrLf
                    Case "以降"
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT >= " & Val(cboNouhinFrom.Text.Trim) & vbCrLf
                    Case Else
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT BETWEEN " & Val(cboNouhinFrom.Text.Trim) & " AND " & Val(cboNouhinTo.Text.Trim) & vbCrLf
                End Select
            Else
                strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT = " & Val(cboNouhinFrom.Text.Trim) & vbCrLf
            End If
        ElseIf Not Trim(cboNouhinTo.Text) = "" Then
            strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT = " & Val(cboNouhinTo.Text.Trim) & vbCrLf
        End If

        ' Slip-number filter copied from the SELECT, as quoted text passed through ReSNGL.
        If Not Trim(cboDenFrom.Text) = "" Then
            If Not Trim(cboDenTo.Text) = "" Then
                Select Case Trim(cboDenTo.Text)
                    Case "のみ"
                        strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO = '" & ITZ09A.ReSNGL(cboDenFrom.Text.Trim) & "'" & vbCrLf
                    Case "以前"
                        strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO <= '" & ITZ09A.ReSNGL(cboDenFrom.Text.Trim) & "'" & vbCrLf
                    Case "以降"
                        strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO >= '" & ITZ09A.ReSNGL(cboDenFrom.Text.Trim) & "'" & vbCrLf
                    Case Else
                        strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO BETWEEN '" & ITZ09A.ReSNGL(cboDenFrom.Text.Trim) & "' AND '" & ITZ09A.ReSNGL(cboDenTo.Text.Trim) & "'" & vbCrLf
                End Select
            Else
                strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO = '" & ITZ09A.ReSNGL(cboDenFrom.Text.Trim) & "'" & vbCrLf
            End If
        ElseIf Not Trim(cboDenTo.Text) = "" Then
            strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO = '" & ITZ09A.ReSNGL(cboDenTo.Text.Trim) & "'" & vbCrLf
        End If

        ' Deleted headers are never stamped, matching the SELECT.
        strSQL = strSQL & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf

        ' Execute reports success as a Boolean, which is passed straight back; the caller shows
        ' message 91 on False.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            Return True
        Else
            Return False
        End If

    End Function
#End Region

#Region "レポート印刷"

    ''' <summary>
    ''' Public print entry that reuses the dsTemp left by the last LPblnCreateDS, resolving only the
    ''' report path and ID (not the schema) the same way the toolbar handler does. It prints
    ''' directly and does not stamp issue times. When dsTemp is Nothing nothing is printed and the
    ''' default False is returned.
    ''' </summary>
    Public Function PrintReport() As Boolean

        'パラメータの定義
        Dim XMLList As DataRow()
        Dim strReportID As String
        Dim strRootPath As String = ""

        If Not IsNothing(dsTemp) Then

            'レポートパスの取得(Mode=2:Debug or Mode=3:Changed)
            With ITZ99Z
                ' Changed or debug mode takes the report path and ID from DenSet_Val; debug mode
                ' shows them in its own message box.
                If .DenSet_Val("Mode") = .Changed_DenSet_Flg Or .DenSet_Val("Mode") = .Debag_Flg Then
                    strReportPath = String.Empty
                    strRootPath = .DenSet_Val("Rpt")
                    'レポート
                    If Not IsDbNull(strRootPath) Then
                        strReportPath = .Combine(.p_strReportPath, strRootPath)
                    End If
                    strReportID = Nothing
                    strReportID = .DenSet_Val("Rpt_ID")
                    If .DenSet_Val("Mode") = .Debag_Flg Then
                        MsgBox("ClsITA052-3" & ControlChars.CrLf & _
                               "レポートPath：" & strReportPath.ToString & ControlChars.CrLf & _
                               "レポートID：" & strReportID.ToString)
                    End If
                Else
                    strReportID = Nothing
                    'コンフィグ情報から動的に判断するように変更。2001.12.23
                    With ITZ99Z.p_ITZ09E
                        ' Updates the shared intMaxRows field, so the toolbar handler's next
                        ' lookup starts from this value too.
                        If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), XMLList) Then
                            intMaxRows = Val(XMLList(0)("VALUE"))
                        End If
                    End With

                    '行数によって印刷レポートを変更する。
                    ' 1〜6 IS リポートＡを適用
                    ' 7〜9 IS リポートＢを適用
                    '  10 >= IS リポートＣを適用

                    'ページ記述言語設定定義ファイルから該当レポートのレポートパスを
                    'セット

                    Select Case intMaxRows
                        Case 1 To 6
                            '１〜６行用のレポート
                            strReportID = strReportID_A
                        Case 7 To 9
                            '７〜９行用のレポート
                            strReportID = strReportID_B
                        Case Is >= 10 '10行用のレポートは、[B]で使用して良い。
                            'Ｇ商品のT行数分レポート

                    End Select
                    strReportPath = String.Empty
                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), XMLList) Then
                        strRootPath = XMLList(0).Item("VALUE")
                        'レポート
                        If Not IsDbNull(strRootPath) Then
                            strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strRootPath)
                        End If
                    End If
                End If
                ' Only the report path is checked here; dsTemp is assumed to already match the
                ' schema from the last build.
                If strReportPath = String.Empty Then
                    .p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                    Return False
                End If
            End With

            ' Built without the all-rows flag, unlike the report form created in the toolbar
            ' handler.
            Dim ITZ004 As New ClsITZ014(ITZ99Z) 'レポートフォームのインスタンス化
            ITZ004.PrepareReport(strReportPath, strReportID, dsTemp) 'レポートフォームのセット
            If ITZ004.PrintReport() = True Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

#End Region

#Region "多重起動定義項目の設定"
    ''' <summary>
    ''' Fills the seven filter combos from distinct ITTDSH values for the current chain and vendor.
    ''' From combos get only database values; each To combo first gets a blank entry and the three
    ''' operator words, then the same database values appended after them. Every query uses the
    ''' DSH_DNH_KBN, DSH_ADD_DT and DSH_DEL_F conditions.
    ''' </summary>
    Private Sub LPblnSetcboDate()

        Dim strDate As String
        Dim objStrArray_1() As Object

        '会員生協コンボの設定
        strDate = " SELECT DISTINCT ITTDSH.DSH_HSI_CD AS DSH_HSI_CD " & vbCrLf
        ' The member combo selects two columns, code and name, and is passed 1 where the
        ' single-column queries pass 0; LPstrMakeSQL later splits the chosen text on a colon.
        strDate = strDate & " ,ITTDSH.DSH_SEI_NM AS DSH_SEI_NM " & vbCrLf
        strDate = strDate & " FROM ITTDSH " & vbCrLf
        strDate = strDate & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        strDate = strDate & " ORDER BY DSH_HSI_CD " & vbCrLf

        ' The filled array is copied into the combo after clearing it, so reopening the screen
        ' never duplicates items.
        ITZ99Z.p_ITZ09G.GetCboString(objStrArray_1, 1, strDate, True)

        cboSei.Items.Clear()
        cboSei.Items.AddRange(objStrArray_1.Clone)

        '受信日(入力日)(FROM)コンボの設定
        strDate = " SELECT DISTINCT Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') AS DSH_RCV_DT " & vbCrLf
        ' Receive-date items are the same formatted text the query filter builds, so a chosen item
        ' compares exactly against the column expression.
        strDate = strDate & " FROM ITTDSH " & vbCrLf
        strDate = strDate & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf

        ITZ99Z.p_ITZ09G.GetCboString(objStrArray_1, 0, strDate, True)

        cboZyusinFrom.Items.Clear()
        cboZyusinFrom.Items.AddRange(objStrArray_1.Clone)

        '受信日(入力日)(TO)コンボの設定
        strDate = " SELECT DISTINCT Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') AS DSH_RCV_DT " & vbCrLf
        strDate = strDate & " FROM ITTDSH " & vbCrLf
        strDate = strDate & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf

        ReDim objStrArray_1(0)
        ReDim objStrArray_1(1)
        ReDim objStrArray_1(2)
        ReDim objStrArray_1(3)
        objStrArray_1(0) = New Object
        objStrArray_1(1) = New Object
        objStrArray_1(2) = New Object
        objStrArray_1(3) = New Object
        ' The entry of spaces trims to empty, so choosing it means no To value; the three words
        ' become =, <= and >= in the query builders.
        objStrArray_1(0) = "         "
        objStrArray_1(1) = "のみ"
        objStrArray_1(2) = "以前"
        objStrArray_1(3) = "以降"

        cboZyusinTo.Items.Clear()
        cboZyusinTo.Items.AddRange(objStrArray_1.Clone)

        ' Passed False where the From loads pass True; the results are appended after the four
        ' fixed entries below.
        ITZ99Z.p_ITZ09G.GetCboString(objStrArray_1, 0, strDate, False)

        '取得レコードがない場合は途中で追加
        If Not objStrArray_1(0) = Nothing Then
            ' Added only when the first element is not Nothing, so with no matching rows the To
            ' combo keeps just the four fixed entries.
            cboZyusinTo.Items.AddRange(objStrArray_1.Clone)
        End If

        '指定納品日（FROM）コンボの設定
        strDate = " SELECT DISTINCT Format(ITTDSH.DSH_NOU_DT, '00000000') AS DSH_NOU_DT" & vbCrLf
        strDate = strDate & " FROM ITTDSH " & vbCrLf
        strDate = strDate & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        ' Null and zero delivery dates are left out of both delivery-date combos.
        strDate = strDate & " AND ITTDSH.DSH_NOU_DT IS NOT NULL " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_NOU_DT <> 0 " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        ' Sorted on the padded text, which matches numeric order: 900 becomes "00000900" and sorts
        ' before "00001200", where unpadded "900" would sort after "1200".
        strDate = strDate & " ORDER BY Format(ITTDSH.DSH_NOU_DT, '00000000') " & vbCrLf

        ITZ99Z.p_ITZ09G.GetCboString(objStrArray_1, 0, strDate, True)

        cboNouhinFrom.Items.Clear()
        cboNouhinFrom.Items.AddRange(objStrArray_1.Clone)

        '指定納品日（TO）コンボの設定
        strDate = " SELECT DISTINCT Format(ITTDSH.DSH_NOU_DT, '00000000') AS DSH_NOU_DT" & vbCrLf
        strDate = strDate & " FROM ITTDSH " & vbCrLf
        strDate = strDate & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_NOU_DT IS NOT NULL " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_NOU_DT <> 0 " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        strDate = strDate & " ORDER BY Format(ITTDSH.DSH_NOU_DT, '00000000') " & vbCrLf

        ReDim objStrArray_1(0)
        ReDim objStrArray_1(1)
        ReDim objStrArray_1(2)
        ReDim objStrArray_1(3)
        objStrArray_1(0) = New Object
        objStrArray_1(1) = New Object
        objStrArray_1(2) = New Object
        objStrArray_1(3) = New Object
        ' Same four fixed entries as the receive-date To combo, so the query builder treats all
        ' three To combos alike.
        objStrArray_1(0) = "         "
        objStrArray_1(1) = "のみ"
        objStrArray_1(2) = "以前"
        objStrArray_1(3) = "以降"

        cboNouhinTo.Items.Clear()
        cboNouhinTo.Items.AddRange(objStrArray_1.Clone)

        ' Delivery dates are appended after the fixed entries, in the same padded form as the From
        ' combo.
        ITZ99Z.p_ITZ09G.GetCboString(objStrArray_1, 0, strDate, False)

        '取得レコードがない場合は途中で追加
        If Not objStrArray_1(0) = Nothing Then
            ' Skipped when the query returned nothing, leaving only the blank entry and the
            ' operator words.
            cboNouhinTo.Items.AddRange(objStrArray_1.Clone)
        End If

        '伝票番号(FROM)コンボの設定
        strDate = " SELECT DISTINCT ITTDSH.DSH_DEN_NO AS DSH_DEN_NO " & vbCrLf
        strDate = strDate & " FROM ITTDSH " & vbCrLf
        strDate = strDate & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        ' Headers without a slip number are excluded, so every slip-number item is a real value.
        strDate = strDate & " AND ITTDSH.DSH_DEN_NO IS NOT NULL " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        strDate = strDate & " ORDER BY DSH_DEN_NO " & vbCrLf

        ITZ99Z.p_ITZ09G.GetCboString(objStrArray_1, 0, strDate, True)

        cboDenFrom.Items.Clear()
        cboDenFrom.Items.AddRange(objStrArray_1.Clone)

        '伝票番号(TO)コンボの設定
        strDate = " SELECT DISTINCT ITTDSH.DSH_DEN_NO AS DSH_DEN_NO " & vbCrLf
        strDate = strDate & " FROM ITTDSH " & vbCrLf
        strDate = strDate & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DEN_NO IS NOT NULL " & vbCrLf
        strDate = strDate & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        strDate = strDate & " ORDER BY DSH_DEN_NO " & vbCrLf


        ReDim objStrArray_1(0)
        ReDim objStrArray_1(1)
        ReDim objStrArray_1(2)
        ReDim objStrArray_1(3)
        objStrArray_1(0) = New Object
        objStrArray_1(1) = New Object
        objStrArray_1(2) = New Object
        objStrArray_1(3) = New Object
        ' The slip-number To combo uses the same four fixed entries, in the same order.
        objStrArray_1(0) = "         "
        objStrArray_1(1) = "のみ"
        objStrArray_1(2) = "以前"
        objStrArray_1(3) = "以降"

        cboDenTo.Items.Clear()
        cboDenTo.Items.AddRange(objStrArray_1.Clone)

        ' Slip numbers are appended after the fixed entries, in the same order as the From combo.
        ITZ99Z.p_ITZ09G.GetCboString(objStrArray_1, 0, strDate, False)

        '取得レコードがない場合は途中で追加
        If Not objStrArray_1(0) = Nothing Then
            ' As with the other To combos, nothing is appended when no slip numbers were found.
            cboDenTo.Items.AddRange(objStrArray_1.Clone)
        End If

    End Sub
#End Region

End Class
