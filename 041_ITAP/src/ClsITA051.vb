' Prints slips built from ITTDNH header rows left-joined to ITTDNM detail rows for the session's
' chain and vendor codes, either as a preview or straight to the printer from the toolbar. OnLoad
' applies config-file properties to the form and its controls, then fills the two date combos from
' distinct ITTDNH dates. The toolbar handler validates the criteria and reads the report path, the
' schema path and the MAXROWS option from config. It then builds the SELECT and fills dsTemp,
' either one row per detail line or, in chain mode 7, as packed rows written three times each. The
' filled dsTemp goes to ClsITZ014, and after an unissued-mode print an UPDATE with the same
' criteria stamps DNH_DHK_DT with strNow. strSchemaPath, strReportPath, intMaxRows, strNow, dsTemp
' and tempDR are fields shared across these steps, so the handler must set each one before the
' builder, update or PrintReport that reads it.
Option Strict Off
Option Explicit On

Imports ITZP
''' <summary>
''' Screen class whose state is held in the fields below; the print path runs entirely through
''' ctlToolBar_ButtonClick, and PrintReport is a second public entry point that reuses whatever
''' dsTemp already holds.
''' </summary>
Public Class ClsITA051

#Region " 変数定義 "

    '共通クラス定義 *******************************
    Private ITZ99Z As ClsITZ99Z
    Private ITA099 As ClsITA099
    '***********************************************
    Private strReportPath As String         '帳票パス
    ''' <summary>
    ''' Report chosen when MAXROWS is 1 to 6; the three IDs are also the keys used for the REPORT
    ''' and SCHEMA entries in the system config table.
    ''' </summary>
    Private strReportID_A As String = "RPTITA05A"      '設置場所クラスのID
    ''' <summary>
    ''' Report chosen when MAXROWS is 7 to 9.
    ''' </summary>
    Private strReportID_B As String = "RPTITA05B"      '設置場所クラスのID
    ''' <summary>
    ''' Report chosen whenever p_intChainMod is 7, overriding the MAXROWS choice; this is the report
    ''' fed by LPblnCreateDS_PRANT2.
    ''' </summary>
    Private strReportID_C As String = "RPTITA05C"      '設置場所クラスのID
    ''' <summary>
    ''' Schema file loaded into a fresh DataSet by every dataset builder with ReadXmlSchema, so it
    ''' must be resolved by the toolbar handler before any builder runs; an empty value stops
    ''' printing with message 5.
    ''' </summary>
    Private strSchemaPath As String         'スキーマーパス
    ''' <summary>
    ''' Dataset handed to the report class; each builder replaces it with a new instance, so callers
    ''' holding the old reference will not see later rows.
    ''' </summary>
    Public dsTemp As New DataSet            'データセット
    ''' <summary>
    ''' Row cursor shared by the builders; in the packing builders it carries a partly filled row
    ''' across reader iterations until the next group starts or the loop ends.
    ''' </summary>
    Public tempDR As DataRow                'データロー
    ''' <summary>
    ''' Lines-per-page value read from the OPTION/MAXROWS config entry; Val converts the text and
    ''' the result is stored as an Integer. It selects report A or B, and in the packing builders it
    ''' caps how many detail lines go into one dataset row. If the entry is missing, the previous
    ''' value (initially 0) is kept.
    ''' </summary>
    Private intMaxRows As Integer           'データセット1ページ分定数
    ''' <summary>
    ''' Issue timestamp captured once per print click and written by LPblnUpdDNH, so every header
    ''' stamped in one run gets the same DNH_DHK_DT value.
    ''' </summary>
    Private strNow As String                '発行時間

#End Region

#Region " コンストラクタ "

    ''' <summary>
    ''' Standalone constructor that creates its own helper instances, so the session codes and
    ''' config come from a new ClsITZ99Z(False) rather than from a caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しはWindows フォーム デザイナで必要です。
        InitializeComponent()

        '共通クラス定義 *************************************
        ITZ99Z = New ClsITZ99Z(False)
        ' ITA099 is created here and in the other constructor, but no method in this class reads
        ' it.
        ITA099 = New ClsITA099
        '*****************************************************
    End Sub

    ''' <summary>
    ''' Constructor used when another screen passes in its helper objects, so this form shares that
    ''' screen's session codes, config datasets and database helper.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'この呼び出しはWindows フォーム デザイナで必要です。
        InitializeComponent()

        '共通クラス定義 *************************************
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
        '*****************************************************
    End Sub

#End Region

#Region " オーバーライド宣言 "

    '------------------------------------------------------------------------------------
    'Procedure:  OnLoad (Overrides)
    'Overview :  初期処理（オーバーライド）
    '------------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' The base load runs first; everything below depends on GetConfFile succeeding for the
        ' ITAP/ITA05 pair. If it fails, no control properties are applied, the date combos stay
        ' unfilled and no start log is written. OnClosed later drops the same pair.
        MyBase.OnLoad(e)

        'ボタンなど使用禁止
        Me.tbbHome.Enabled = False
        ' The home button is disabled and later hidden, and the save button is hidden, so the
        ' toolbar only offers the print and preview buttons handled below.
        Me.tbbHome.ToolTipText = ""
        Me.tbbSave.Visible = False

        'コンフィグファイル情報の取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA05") = True Then
            'コンフィグファイル情報の設定
            With ITZ99Z.p_ITZ09E
                ' Form and control properties come from the first table of the function config
                ' loaded by GetConfFile, matched by this form's Name.
                .SetFrmProp(Name, Me, .p_dsFuncConf.Tables(0))
                ' Each criteria control is configured the same way; a control added to the screen
                ' needs its own SetCtlProp call here to pick up its config settings.
                .SetCtlProp(Name, grpSyubetsu, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, grpCriteria, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, grpReissue, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, chkOnline, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, chkTel, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, rdoAll, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, rdoJyusin, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, rdoNouhin, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, rdoDen, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, txtFrom, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, txtTo, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, rdoUnissue, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Name, rdoReissue, .p_dsFuncConf.Tables(0))
            End With
            '印刷処理ボタン使用不可
            tbbHome.Visible = False

            '初期処理
            Call LP_InitForm()

            '再表示？
            Me.Refresh()

            '開始ログ出力
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

        End If

    End Sub

    ''' <summary>
    ''' Initial setup consists only of filling cboJyusin and cboNouhin from the database; the
    ''' filters themselves are left in their designer state.
    ''' </summary>
    Private Sub LP_InitForm()

        '納品日
        Call LPblnSetcboDate()

    End Sub

    '------------------------------------------------------------------------------------
    'Procedure:  OnClosed (Overrides)
    'Overview :  終了処理（オーバーライド）
    '------------------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        'コンフィグファイル情報の解放
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA05")

        '終了ログ出力
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''' <summary>
    ''' Closing is passed straight to the base; cleanup and the end log are in OnClosed, which runs
    ''' after the close completes.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        MyBase.OnClosing(e)

    End Sub

#End Region

#Region " <<ControlBox関連>> "


    ' << ポリモルフィック  Procedure >>                    
    '------------------------------------------------------------------------------------
    'Procedure:  ctlToolBar_ButtonClick
    'Overview :  終了・印刷
    '------------------------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Receives the matching config rows from each GetConfInfo call; the same array is reused
        ' for the SCHEMA, MAXROWS and REPORT lookups, and only element 0 is read.
        Dim aryBox() As DataRow
        ' Index of the clicked button within ctlToolBar; index 2 prints directly, index 3
        ' previews, and any other index falls through to the re-enable at the end.
        Dim intResult As Integer
        ' Holds the raw VALUE column from config before it is combined with a base path.
        Dim strValue As String = ""

        ' One handler serves both toolbars, so the branch is chosen by the sending control's Name
        ' rather than by the button.
        Select Case CType(sender, System.Windows.Forms.ToolBar).Name

            ' The exit toolbar only closes the form; OnClosed then writes the end log.
            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"

                ' Print and preview share one path; the button index is checked again before the
                ' report class is invoked.
                intResult = Me.ctlToolBar.Buttons.IndexOf(e.Button)
                If CInt(intResult) = 2 _
                       OrElse CInt(intResult) = 3 Then

                    ' When the current culture formats the year with fewer than four characters,
                    ' the date part is taken from GetSeireki over the yyMMdd text and
                    ' p_dsiTeranConf, sliced with Mid and passed through EditDateSrash, and the
                    ' time is appended. Either branch produces the date and time text used as the
                    ' stamp.
                    If Format(System.DateTime.Now, "yyyy").Length < 4 Then
                        strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")
                    Else
                        ' The usual path gives text in the form yyyy/MM/dd HH:mm:ss, which
                        ' LPblnUpdDNH writes as a quoted literal.
                        strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
                    End If


                    'データチェック
                    If LPblnDataCheck() = False Then
                        'データが無い場合処理中止
                        Exit Sub
                    End If

                    '印刷帳票ID設定
                    Dim strReportId As String = "RPTITA05A"
                    ' The schema lookup uses RPTITA05A's entry for every chain mode except 7,
                    ' which uses RPTITA05C's; the report ID chosen from MAXROWS below is not used
                    ' for this lookup.
                    Select Case ITZ99Z.p_intChainMod
                        Case 7
                            strReportId = strReportID_C
                    End Select
                    'スキーマーパス取得
                    strSchemaPath = String.Empty
                    ' Resolves the schema file from the REPORT section of the system config. A
                    ' missing entry or a null VALUE leaves strSchemaPath empty, which is caught
                    ' after the report lookup.
                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportId, "SCHEMA", _
                                                ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryBox) Then

                        ' A null VALUE counts as not configured; otherwise the relative value is
                        ' joined to the base schema directory by ITZ99Z.Combine.
                        If Not IsDBNull(aryBox(0)("VALUE")) Then
                            strValue = CStr(aryBox(0)("VALUE"))
                            strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
                        End If
                    End If

                    '印刷するデータ数を取得
                    strReportId = Nothing
                    ' MAXROWS comes from the sub config table, not the system table; if no entry
                    ' is found, intMaxRows keeps its value from the previous click.
                    With ITZ99Z.p_ITZ09E
                        ' When found, the text is converted with Val, so a non-numeric VALUE gives
                        ' 0.
                        If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), aryBox) Then
                            intMaxRows = Val(aryBox(0)("VALUE"))
                        End If
                    End With

                    ' Maps MAXROWS to a report: for example 5 gives RPTITA05A and 8 gives
                    ' RPTITA05B. A value of 10 or more, or 0 or less, assigns nothing and leaves
                    ' strReportId as Nothing unless chain mode 7 sets it just below.
                    Select Case intMaxRows
                        Case 1 To 6
                            '「20方式」
                            strReportId = strReportID_A
                        ' Values 7 through 9 select report B.
                        Case 7 To 9
                            '「30方式」
                            strReportId = strReportID_B
                        ' Ten or more matches this case, but no report ID is assigned.
                        Case Is >= 10      '合理化用
                            '「30方式」
                    End Select
                    'チェーン用
                    Select Case ITZ99Z.p_intChainMod
                        ' Chain mode 7 always prints report C, whatever MAXROWS selected, matching
                        ' the packing builder used for that mode.
                        Case 7
                            strReportId = strReportID_C
                    End Select

                    '帳票OCX設置場所を取得
                    strReportPath = String.Empty
                    ' Resolves the report file for the chosen ID from the system config; the
                    ' lookup uses the same section and key as the schema lookup but the REPORT
                    ' item.
                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportId, "REPORT", _
                                            ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryBox) Then

                        ' A null VALUE leaves strReportPath empty; otherwise it is joined to the
                        ' base report directory.
                        If Not IsDBNull(aryBox(0)("VALUE")) Then
                            strValue = CStr(aryBox(0)("VALUE"))
                            strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)
                        End If

                    End If

                    'パスの存在チェック　、スキーマーファイルのセット
                    If strReportPath = String.Empty Then
                        ' Report path is checked before schema path, so when both are missing only
                        ' message 4 is shown.
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                        Exit Sub

                    ElseIf strSchemaPath = String.Empty Then
                        ' Reached only when the report path exists but no schema path was
                        ' resolved.
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                        Exit Sub
                    End If

                    '納品形態により処理分ける（チェーン用）
                    Select Case ITZ99Z.p_intChainMod
                        ' LPstrMakeSQL is evaluated as the argument, so the SQL always reflects
                        ' the current control state at click time. Mode 7 orders by shop, class,
                        ' slip type and slip, which PRANT2 relies on for grouping.
                        Case 7
                            ' A False return means zero rows, an open failure or an empty result
                            ' after expansion; any message has already been shown, so the handler
                            ' just stops.
                            If LPblnCreateDS_PRANT2(LPstrMakeSQL) = False Then
                                Exit Sub
                            End If
                        ' All other modes use the flat builder, which puts one dataset row per
                        ' joined header and detail row.
                        Case Else
                            'データセットを作成
                            If LPblnCreateDS(LPstrMakeSQL) = False Then
                                'データが無い場合処理中止
                                Exit Sub
                            End If
                    End Select

                    '印刷処理を行う
                    Me.Enabled = False

                    'レポートクラス
                    Dim oClsITZ014 As New ITZP.ClsITZ014(ITZ99Z)
                    '印刷内容を設定
                    oClsITZ014.PrepareReport(strReportPath, strReportId, dsTemp)

                    ' Index 3 opens the preview dialog, which blocks until it closes; index 2
                    ' prints without showing it. In both cases the printed flag is read from
                    ' ITZ99Z afterwards.
                    If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                        '印刷プレビュー表示
                        oClsITZ014.ShowDialog()
                        '伝票発行行け？ (そして,未発行と言うラジオボタンがオンになってたら)
                        If ITZ99Z.p_ITZ014_IsPrinted And rdoUnissue.Checked Then
                            ' The stamp runs only when the report class reports a print and the
                            ' unissued radio is on, so reprinting already issued slips never
                            ' overwrites their DNH_DHK_DT.
                            If LPblnUpdDNH() = False Then
                                '伝票発行日時のUPDATEに失敗
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                            End If
                        End If
                    Else
                        '印刷処理
                        oClsITZ014.PrintReport()
                        '伝票発行行け？ (そして,未発行と言うラジオボタンがオンになってたら)
                        If ITZ99Z.p_ITZ014_IsPrinted And rdoUnissue.Checked Then
                            ' Same stamping rule as the preview branch; the UPDATE reuses the
                            ' current filter controls, so they must not change between the SELECT
                            ' and this call.
                            If LPblnUpdDNH() = False Then
                                '伝票発行日時のUPDATEに失敗
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                            End If
                        End If
                    End If

                    'ReportクラスのDispose
                    oClsITZ014 = Nothing
                End If

        End Select

        ' Every Exit Sub in this handler occurs before the form is disabled, so each normal return
        ' ends up re-enabled here; the exit toolbar also reaches this line after Close.
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Checks the criteria before any database work and marks the offending controls. It returns
    ''' True only when at least one intake type is checked and the date combo required by the
    ''' selected radio is non-blank.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean

        ' Collects the controls in error; each control's Tag carries its message for SetCtlError.
        Dim objError As New Collection

        'エラー項目の背景色をクリア
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhin)
        ' Earlier error highlighting is cleared first, so a field the user has corrected is not
        ' left marked.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJyusin)
        ' Both intake checkboxes are cleared and, on error, both are marked, while the message is
        ' placed only on chkOnline's Tag.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(chkOnline)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(chkTel)

        '受注形態
        If chkOnline.Checked = False AndAlso chkTel.Checked = False Then
            ' With neither box checked, LPstrMakeSQL would add no intake filter, so this check is
            ' what forces a choice.
            chkOnline.Tag = "受注形態を選択して下さい"
            objError.Add(chkOnline)
            objError.Add(chkTel)
        End If

        ' The delivery date is required only when its radio is selected; the blank first combo
        ' entry trims to empty and fails here.
        If rdoNouhin.Checked = True Then
            '納品日
            If Trim(cboNouhin.Text) = String.Empty Then
                '納品日を指定して下さい
                cboNouhin.Tag = "納品日を指定して下さい"
                objError.Add(cboNouhin)
            End If
        End If

        ' Same rule for the received date; the blank placeholder item added by LPblnSetcboDate is
        ' treated as empty.
        If rdoJyusin.Checked = True Then
            '受信日
            If Trim(cboJyusin.Text) = String.Empty Then
                '受信日を指定して下さい
                cboJyusin.Tag = "受信日を指定して下さい"
                objError.Add(cboJyusin)
            End If
        End If

        ' Called even when the collection is empty, after the release calls above.
        Call ITZ99Z.p_ITZ09C.SetCtlError(objError)

        If objError.Count = 0 Then
            LPblnDataCheck = True     'データあり時
        Else
            LPblnDataCheck = False
        End If

    End Function

    ''' <summary>
    ''' Builds the print SELECT: ITTDNH left-joined to ITTDNM on seven key columns, so a header with
    ''' no detail still returns one row with null detail columns. The rows are limited to the
    ''' session's chain and vendor codes plus the screen's intake, date, slip-number and issue-state
    ''' filters. LPblnUpdDNH repeats the same WHERE logic and must be kept in step with it.
    ''' </summary>
    Private Function LPstrMakeSQL() As String
        Dim strSQL As String
        ' Encodes the intake checkboxes: 1 = both checked, 2 = online only, 3 = telephone only, 0
        ' = neither. It decides both the NULL filters and which timestamp columns the
        ' received-date filter compares.
        Dim intJtai As Integer

        strSQL = "select "
        '発注ヘッダテーブル ---------------------------------------------------------------------------
        strSQL = strSQL & " ITTDNH.DNH_SYA_CD, " & vbNewLine          '車axコード
        strSQL = strSQL & " ITTDNH.DNH_BST_CD, " & vbNewLine          'ベストコード
        strSQL = strSQL & " ITTDNH.DNH_GRP_CD, " & vbNewLine          'グループコード
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD, " & vbNewLine          '店cxコード
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD, " & vbNewLine          '取引先cxコード
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT, " & vbNewLine          '納入日
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO, " & vbNewLine          '伝票番号
        strSQL = strSQL & " ITTDNH.DNH_DEN_EDA, " & vbNewLine         '伝票hc番
        strSQL = strSQL & " ITTDNH.DNH_DAT_KBN, " & vbNewLine         'データ区分
        strSQL = strSQL & " ITTDNH.DNH_SYA_NM, " & vbNewLine          '車axコード名称
        strSQL = strSQL & " ITTDNH.DNH_BST_NM, " & vbNewLine          'ベストコード名称
        strSQL = strSQL & " ITTDNH.DNH_GRP_NM, " & vbNewLine          'グループコード名称
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM, " & vbNewLine          '店cx名称
        strSQL = strSQL & " ITTDNH.DNH_BUN_CD, " & vbNewLine          '分類コード
        strSQL = strSQL & " ITTDNH.DNH_DEN_KBN, " & vbNewLine         '伝票区分
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM1, " & vbNewLine         '得意先rP
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM2, " & vbNewLine         '得意先rQ
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM3, " & vbNewLine         '得意先rR
        strSQL = strSQL & " ITTDNH.DNH_HAT_DT, " & vbNewLine          '発注日
        strSQL = strSQL & " ITTDNH.DNH_BIN, " & vbNewLine             '便
        ' In chain mode 6, LPblnCreateDS reads DNH_TEL_DT to decide whether to put 999 in the
        ' spare numeric field.
        If ITZ99Z.p_intChainMod = 6 Then
            strSQL = strSQL & " ITTDNH.DNH_TEL_DT ," & vbNewLine                '電話発注日
        End If
        strSQL = strSQL & " ITTDNH.DNH_URI_KBN, " & vbNewLine        '売上区分
        strSQL = strSQL & " ITTDNH.DNH_BIKO, " & vbNewLine           '備考
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR1, " & vbNewLine       '予備1
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR2, " & vbNewLine       '予備2
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR3, " & vbNewLine       '予備3
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR4, " & vbNewLine       '予備4
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR5, " & vbNewLine       '予備5
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM1, " & vbNewLine       '予備6
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM2, " & vbNewLine       '予備7
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM3, " & vbNewLine       '予備8
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM4, " & vbNewLine       '予備9
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM5, " & vbNewLine        '予備10
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT, " & vbNewLine         '欠品訂正日
        strSQL = strSQL & " ITTDNH.DNH_TEL_DT, " & vbNewLine         '電話発注日
        strSQL = strSQL & " ITTDNH.DNH_JTS_DT, " & vbNewLine         '女性時間
        ' '発注明細テーブル ---------------------------------------------------------------------------
        strSQL = strSQL & " ITTDNM.DNM_GYO_NO, " & vbNewLine         '行番号
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD, " & vbNewLine         'JANコード
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD, " & vbNewLine         '商品コード
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD, " & vbNewLine         '胸印商品コード
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM, " & vbNewLine         '商品名
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK, " & vbNewLine        '商品規格
        strSQL = strSQL & " ITTDNM.DNM_SHO_IRO, " & vbNewLine        '商品色
        strSQL = strSQL & " ITTDNM.DNM_SHO_SIZ, " & vbNewLine        '商品サイズ
        strSQL = strSQL & " ITTDNM.DNM_IRISU, " & vbNewLine          '入り数
        strSQL = strSQL & " ITTDNM.DNM_HTN_SU, " & vbNewLine         '発注数
        strSQL = strSQL & " ITTDNM.DNM_TANI, " & vbNewLine           '単位
        strSQL = strSQL & " ITTDNM.DNM_SU , " & vbNewLine            '検収数
        strSQL = strSQL & " ITTDNM.DNM_GEN_TAN, " & vbNewLine        '原単価
        strSQL = strSQL & " ITTDNM.DNM_BAI_TAN, " & vbNewLine        '売単価
        strSQL = strSQL & " ITTDNM.DNM_GEN_GAK, " & vbNewLine        '原価金額
        strSQL = strSQL & " ITTDNM.DNM_BAI_GAK, " & vbNewLine        '売価金額
        strSQL = strSQL & " ITTDNM.DNM_TEI_SU, " & vbNewLine         '訂正数
        strSQL = strSQL & " ITTDNM.DNM_TEI_HTN, " & vbNewLine        '訂正発注数
        strSQL = strSQL & " ITTDNM.DNM_TEI_GEN, " & vbNewLine        '訂正後原単価
        strSQL = strSQL & " ITTDNM.DNM_TEI_BAI, " & vbNewLine        '訂正後売単価
        strSQL = strSQL & " ITTDNM.DNM_TEI_GNK, " & vbNewLine        '訂正後原価金額
        strSQL = strSQL & " ITTDNM.DNM_TEI_BIK, " & vbNewLine        '訂正後売価金額
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR1, " & vbNewLine       '予備1
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR2, " & vbNewLine       '予備2
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR3, " & vbNewLine       '予備3
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR4, " & vbNewLine       '予備4
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR5, " & vbNewLine       '予備5
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM1, " & vbNewLine       '予備6
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM2, " & vbNewLine       '予備7
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM3, " & vbNewLine       '予備8
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM4, " & vbNewLine       '予備9
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM5, " & vbNewLine       '予備10
        ' Last selected column, written without a trailing comma so the FROM clause follows
        ' directly.
        strSQL = strSQL & " ITTDNM.DNM_KPN_RYU " & vbNewLine         '騎仗内容略称15文字

        ' The join matches on chain, group, vendor, shop, slip number, slip branch and delivery
        ' date, so detail lines are attached only to their own header.
        strSQL = strSQL & " from ITTDNH left join ITTDNM " & vbNewLine
        strSQL = strSQL & " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbNewLine

        ' Chain and vendor codes come from the session object, not from the screen, so every query
        ' on this form is scoped to the logged-in pair.
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine

        '受注形態
        If chkOnline.Checked = True Then
            'Ｏカラー
            If chkTel.Checked Then
                'ＯカラーＴカラー
                intJtai = 1
            Else
                'Ｏカラー、Ｔカラーなし
                intJtai = 2
                ' Online only: the header must have a receive timestamp and no telephone
                ' timestamp.
                strSQL = strSQL & " and ITTDNH.DNH_RCV_DT IS NOT NULL " & vbNewLine
                strSQL = strSQL & " and ITTDNH.DNH_TEL_DT IS NULL " & vbNewLine
            End If
        Else
            If chkTel.Checked Then
                'Tカラー、Ｏカラーなし
                intJtai = 3
                ' Telephone only: the reverse of the online-only filter.
                strSQL = strSQL & " and ITTDNH.DNH_RCV_DT IS NULL " & vbNewLine
                strSQL = strSQL & " and ITTDNH.DNH_TEL_DT IS NOT NULL " & vbNewLine
            Else
            End If
        End If

        ' The received-date combo holds raw DNH_RCV_DT and DNH_TEL_DT values, so the filter
        ' compares both sides through the same Format pattern. With both intake types checked, a
        ' header matches if either timestamp equals the chosen value.
        If rdoJyusin.Checked = True Then
            Select Case intJtai
                Case 1
                    'ＯカラーＴカラー
                    strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    ' CDate parses the combo text, and its string form is embedded inside a SQL
                    ' CDATE call, so the combo text must parse as a date or CDate throws before
                    ' the query runs.
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                    strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbNewLine
                Case 2
                    'Ｏカラー、Ｔカラーなし
                    strSQL = strSQL & " and Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                Case 3
                    'Tカラー、Ｏカラーなし
                    strSQL = strSQL & " and Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
            End Select

        End If

        If rdoNouhin.Checked = True Then
            ' The delivery combo shows yyyy/MM/dd text built from DNH_TNH_DT, so the value is
            ' parsed and reformatted to the eight-digit yyyyMMdd form and compared unquoted
            ' against DNH_TNH_DT.
            strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
        End If

        If rdoDen.Checked = True Then
            ' Both bounds give a textual BETWEEN on the slip number; only one bound gives an exact
            ' match on that value; neither bound adds no slip filter. Single quotes in the input
            ' are doubled before embedding.
            If Trim(txtFrom.Text) <> String.Empty And Trim(txtTo.Text) <> String.Empty Then
                strSQL = strSQL & " and ITTDNH.DNH_DEN_NO BETWEEN '" & Replace(Trim(txtFrom.Text), "'", "''") & "' and '" & Replace(Trim(txtTo.Text), "'", "''") & "'" & vbNewLine
            ElseIf Trim(txtFrom.Text) <> String.Empty Then
                strSQL = strSQL & " and ITTDNH.DNH_DEN_NO = '" & Replace(Trim(txtFrom.Text), "'", "''") & "'" & vbNewLine
            ElseIf Trim(txtTo.Text) <> String.Empty Then
                strSQL = strSQL & " and ITTDNH.DNH_DEN_NO = '" & Replace(Trim(txtTo.Text), "'", "''") & "'" & vbNewLine
            End If

        End If

        ' Reissue selects headers already stamped with an issue timestamp; otherwise only
        ' unstamped headers are printed, and those are the ones the post-print UPDATE stamps.
        If rdoReissue.Checked = True Then
            strSQL = strSQL & " and ITTDNH.DNH_DHK_DT IS NOT NULL " & vbNewLine
        Else
            strSQL = strSQL & " and ITTDNH.DNH_DHK_DT IS NULL " & vbNewLine
        End If
        ' Rows flagged as deleted are always excluded.
        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine      '削除フラグ

        Select Case ITZ99Z.p_intChainMod
            Case 7
                ' Mode 7 sorts by shop, class code and slip type before slip and line, so rows
                ' sharing the MSE+BUN+DEN_KBN key that PRANT2 groups on are contiguous.
                strSQL = strSQL & " order by ITTDNH.DNH_MSE_CD,ITTDNH.DNH_BUN_CD,ITTDNH.DNH_DEN_KBN,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO" & vbNewLine  '伝票NO,行No

            Case Else
                ' Other modes sort by shop, slip and line, so each slip's lines come out together
                ' and in line order.
                strSQL = strSQL & " order by ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO" & vbNewLine  '伝票NO,行No
        End Select

        LPstrMakeSQL = strSQL

    End Function


    '------------------------------------------------------------------------------------
    'Procedure: CreateDS
    'Overview : データセット作成
    '------------------------------------------------------------------------------------
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean

        ' Flat builder: one RA05A row per reader row, header fields repeated on every detail line.
        ' Returns False with message 10 when no rows are read, and False without a message when
        ' the reader cannot be opened.
        Dim intCnt As Integer = 0         'データセットSET件数
        Dim aryIni() As DataRow
        ' Read from the WSHENKAN system config entry; when it is True, the date columns go through
        ' GetWareki, otherwise their raw text is copied. A missing entry means False.
        Dim blnWSHenkan As Boolean        'WS版変換するかの判別

        '和暦変換モード判断
        If ITZ99Z.p_ITZ09E.GetConfInfo("WSHENKAN", _
                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryIni) Then
            '変換する場合
            blnWSHenkan = CBool(aryIni(0)("VALUE"))
        Else
            '変換しない場合
            blnWSHenkan = False
        End If

        'データセットインスタンス化
        dsTemp = Nothing
        ' A new DataSet replaces the old one on each call, so rows never accumulate across prints;
        ' its table layout comes entirely from the schema file.
        dsTemp = New DataSet()

        'スキーマーデータセットにロード
        dsTemp.ReadXmlSchema(strSchemaPath)

        ' The database helper is the shared instance on ITZ99Z, and the reader lives in its
        ' p_oleRdr field, so that reader must be closed before another query uses the same helper.
        Dim oleDb As ITZP.ClsITZ09D = ITZ99Z.p_ITZ09D

        'SQL文実行
        If oleDb.OpenReader(oleDb.p_oleRdr, strSQL) Then

            While oleDb.p_oleRdr.Read()
                ' NewRow gives a row with the schema's RA05A_ columns; it is added to the table
                ' only after every field is filled.
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット

                tempDR("RA05A_SYA_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_SYA_CD")          '車axコード        発注ヘッダテーブル
                tempDR("RA05A_BST_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BST_CD")          'ベストコード
                tempDR("RA05A_GRP_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_GRP_CD")          'グループコード
                tempDR("RA05A_MSE_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_MSE_CD")          '店cxコード
                tempDR("RA05A_TRI_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_CD")          '取引先cxコード
                '納品日
                If IsDBNull(oleDb.p_oleRdr("DNH_NOU_DT")) OrElse oleDb.p_oleRdr("DNH_NOU_DT") = 0 Then
                    ' Null or zero delivery dates print as blank; any other value is converted to
                    ' text, through GetWareki when WSHENKAN is on.
                    tempDR("RA05A_NOU_DT") = ""
                Else
                    If blnWSHenkan = True Then
                        '和暦変換
                        tempDR("RA05A_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(oleDb.p_oleRdr("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    Else
                        tempDR("RA05A_NOU_DT") = CStr(oleDb.p_oleRdr("DNH_NOU_DT"))
                    End If
                End If
                tempDR("RA05A_DEN_NO") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_NO")          '伝票番号
                tempDR("RA05A_DEN_EDA") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_EDA")        '伝票hc番
                tempDR("RA05A_DAT_KBN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DAT_KBN")        'データ区分
                tempDR("RA05A_SYA_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_SYA_NM")          '車axコード名称
                tempDR("RA05A_BST_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BST_NM")          'ベストコード名称
                tempDR("RA05A_GRP_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_GRP_NM")          'グループコード名称
                tempDR("RA05A_MSE_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_MSE_NM")          '店cx名称
                tempDR("RA05A_BUN_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BUN_CD")          '分類コード
                tempDR("RA05A_DEN_KBN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_KBN")        '伝票区分
                tempDR("RA05A_TRI_NM1") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_NM1")        '得意先rP
                tempDR("RA05A_TRI_NM2") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_NM2")        '得意先rQ
                tempDR("RA05A_TRI_NM3") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_NM3")        '得意先rR
                '発注日
                If IsDBNull(oleDb.p_oleRdr("DNH_HAT_DT")) OrElse oleDb.p_oleRdr("DNH_HAT_DT") = 0 Then
                    ' Order date follows the same null-or-zero-to-blank rule.
                    tempDR("RA05A_HAT_DT") = ""
                Else
                    If blnWSHenkan = True Then
                        '和暦変換
                        tempDR("RA05A_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(oleDb.p_oleRdr("DNH_HAT_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    Else
                        tempDR("RA05A_HAT_DT") = CStr(oleDb.p_oleRdr("DNH_HAT_DT"))
                    End If
                End If

                tempDR("RA05A_BIN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BIN")                '便
                tempDR("RA05A_URI_KBN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_URI_KBN")        '売上区分
                tempDR("RA05A_BIKO") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BIKO")              '備考
                tempDR("RA05A_FIL_CHR1") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR1")      '予備1
                tempDR("RA05A_FIL_CHR2") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR2")      '予備2
                tempDR("RA05A_FIL_CHR3") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR3")      '予備3
                tempDR("RA05A_FIL_CHR4") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR4")      '予備4
                tempDR("RA05A_FIL_CHR5") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR5")      '予備5
                tempDR("RA05A_FIL_NUM1") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_NUM1")      '予備6
                tempDR("RA05A_FIL_NUM2") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_NUM2")      '予備7
                tempDR("RA05A_FIL_NUM3") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_NUM3")      '予備8
                tempDR("RA05A_FIL_NUM4") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_NUM4")      '予備9
                tempDR("RA05A_FIL_NUM5") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_NUM5")      '予備10
                ' In chain mode 6, a non-blank telephone timestamp replaces the header's fifth
                ' spare number with the text 999 after it was copied above; the order of these two
                ' assignments matters.
                Select Case ITZ99Z.p_intChainMod
                    Case 6
                        If Trim(oleDb.GetString(oleDb.p_oleRdr, "DNH_TEL_DT")) <> String.Empty Then
                            '電話発注日が有る場合　EDI予備数値欄に999をセット
                            tempDR("RA05A_FIL_NUM5") = "999"
                        End If
                End Select
                '欠品訂正日
                If IsDBNull(oleDb.p_oleRdr("DNH_TNH_DT")) Then
                    ' Unlike the two dates above, only null is blanked here; a zero would be
                    ' printed as 0 or passed to GetWareki.
                    tempDR("RA05A_TNH_DT") = ""
                Else
                    If blnWSHenkan = True Then
                        '和暦変換
                        tempDR("RA05A_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(oleDb.p_oleRdr("DNH_TNH_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    Else
                        tempDR("RA05A_TNH_DT") = CStr(oleDb.p_oleRdr("DNH_TNH_DT"))
                    End If
                End If

                '女性時間
                If IsDBNull(oleDb.p_oleRdr("DNH_JTS_DT")) Then
                    ' Copied as plain text with no GetWareki step, whatever the WSHENKAN flag
                    ' says.
                    tempDR("RA05A_JTS_DT") = ""
                Else
                    tempDR("RA05A_JTS_DT") = CStr(oleDb.p_oleRdr("DNH_JTS_DT"))
                End If

                '発注明細テーブル ---------------------------------------------------------------------------------
                tempDR("RA05A_GYO_NO") = oleDb.GetString(oleDb.p_oleRdr, "DNM_GYO_NO")          '行番号
                tempDR("RA05A_JAN_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNM_JAN_CD")          'JANコード
                tempDR("RA05A_SHO_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_CD")          '商品コード
                tempDR("RA05A_HSH_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNM_HSH_CD")          '胸印商品コード
                tempDR("RA05A_SHO_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_NM")          '商品名
                tempDR("RA05A_SHO_KKK") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_KKK")        '商品規格
                tempDR("RA05A_SHO_IRO") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_IRO")        '商品色
                tempDR("RA05A_SHO_SIZ") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_SIZ")        '商品サイズ
                ' Quantities and amounts are read with GetDouble, while codes, names and units use
                ' GetString.
                tempDR("RA05A_IRISU") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_IRISU")            '入り数
                tempDR("RA05A_HTN_SU") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_HTN_SU")          '発注数
                tempDR("RA05A_TANI") = oleDb.GetString(oleDb.p_oleRdr, "DNM_TANI")              '単位
                tempDR("RA05A_SU") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_SU")                  '検収数
                tempDR("RA05A_GEN_TAN") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_GEN_TAN")        '原単価
                tempDR("RA05A_BAI_TAN") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_BAI_TAN")        '売単価
                tempDR("RA05A_GEN_GAK") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_GEN_GAK")        '原価金額
                tempDR("RA05A_BAI_GAK") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_BAI_GAK")        '売価金額
                tempDR("RA05A_TEI_SU") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_SU")          '訂正数
                tempDR("RA05A_TEI_HTN") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_HTN")        '訂正発注数
                tempDR("RA05A_TEI_GEN") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_GEN")        '訂正後原単価
                tempDR("RA05A_TEI_BAI") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_BAI")        '訂正後売単価
                tempDR("RA05A_TEI_GNK") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_GNK")        '訂正後原価金額
                tempDR("RA05A_TEI_BIK") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_BIK")        '訂正後売価金額
                ' Detail spare fields are renumbered 6 to 10 so they do not overwrite the header
                ' spares 1 to 5 in the same row.
                tempDR("RA05A_FIL_CHR6") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR1")      '予備1
                tempDR("RA05A_FIL_CHR7") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR2")      '予備2
                tempDR("RA05A_FIL_CHR8") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR3")      '予備3
                tempDR("RA05A_FIL_CHR9") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR4")      '予備4
                tempDR("RA05A_FIL_CHR10") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR5")     '予備5
                tempDR("RA05A_FIL_NUM6") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_NUM1")      '予備6
                tempDR("RA05A_FIL_NUM7") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_NUM2")      '予備7
                tempDR("RA05A_FIL_NUM8") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_NUM3")      '予備8
                tempDR("RA05A_FIL_NUM9") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_NUM4")      '予備9
                tempDR("RA05A_FIL_NUM10") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_NUM5")     '予備10
                tempDR("RA05A_KPN_RYU") = oleDb.GetString(oleDb.p_oleRdr, "DNM_KPN_RYU")        '騎仗内容略称15文字

                ' Counts rows added; it is the only signal used to report an empty result.
                intCnt = intCnt + 1                                                             'データセットセットカウント加算

                '作成したデータローを追加
                dsTemp.Tables(0).Rows.Add(tempDR)
            End While

            ' The reader is closed and cleared before returning, so the shared helper can open a
            ' new one.
            oleDb.p_oleRdr.Close()
            oleDb.p_oleRdr = Nothing

            ' Zero rows shows message 10 and returns False, which makes the toolbar handler stop
            ' before the form is disabled.
            If intCnt = 0 Then
                'データ件数が０件の場合
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Return False
            Else
                Return True
            End If

        Else

            ' OpenReader failed, so the reader may not exist; the close attempt is wrapped so that
            ' any exception is discarded and the method simply returns False.
            Try
                oleDb.p_oleRdr.Close()
                oleDb.p_oleRdr = Nothing
            Catch
                '例外が発生した時の処理
            End Try


            oleDb = Nothing
            Return False
        End If


    End Function

    '------------------------------------------------------------------------------------
    'Procedure: CreateDS
    'Overview : データセット作成
    '------------------------------------------------------------------------------------
    Public Function LPblnCreateDS_PRANT(ByVal strSQL As String) As Boolean

        ' Packing builder: puts up to intMaxRows detail lines into one RA05C row using numbered
        ' slot columns such as RA05C_SHO_NM1, RA05C_SHO_NM2. A row ends when the slot count wraps
        ' or when the vendor+shop+slip key changes. Example with intMaxRows 3 and one five-line
        ' slip: the counter goes 1,2,3, then 4 Mod 3 = 1 starts a new row reset to 1, then 2,
        ' giving rows with slots 1-3 and 1-2.
        Dim intCnt As Integer = 0         'データセットSET件数
        Dim aryIni() As DataRow
        Dim blnWSHenkan As Boolean        'WS版変換するかの判別
        ' strGetTriCd holds the previous reader row's key and strSetTriCd the current one; both
        ' start empty, so the first row always counts as a key change.
        Dim strGetTriCd, strSetTriCd As String
        Dim intMeisaiCnt As Integer = 0
        Dim intMaxMeisaiCnt As Integer = 0

        '和暦変換モード判断
        If ITZ99Z.p_ITZ09E.GetConfInfo("WSHENKAN", _
                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryIni) Then
            '変換する場合
            blnWSHenkan = CBool(aryIni(0)("VALUE"))
        Else
            '変換しない場合
            blnWSHenkan = False
        End If

        'データセットインスタンス化
        dsTemp = Nothing
        dsTemp = New DataSet()

        'スキーマーデータセットにロード
        dsTemp.ReadXmlSchema(strSchemaPath)

        Dim oleDb As ITZP.ClsITZ09D = ITZ99Z.p_ITZ09D

        'SQL文実行
        If oleDb.OpenReader(oleDb.p_oleRdr, strSQL) Then
            strGetTriCd = String.Empty
            strSetTriCd = String.Empty

            ' The slot limit is taken from the field set by the toolbar handler's MAXROWS lookup.
            intMaxMeisaiCnt = intMaxRows

            While oleDb.p_oleRdr.Read()

                intMeisaiCnt += 1

                '取引先の変わり目に最大明細を超えていたら
                '新しい行を出力する
                strGetTriCd = strSetTriCd
                strSetTriCd = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_CD") & _
                                oleDb.GetString(oleDb.p_oleRdr, "DNH_MSE_CD") & _
                                oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_NO")

                ' A new output row starts when the slot counter wraps past the limit or the slip
                ' key changes; the counter is reset to 1 so the current line fills slot 1 of the
                ' new row.
                If intMeisaiCnt Mod intMaxMeisaiCnt = 1 Or strGetTriCd <> strSetTriCd Then

                    ' The previous row is added only now that it is complete; intCnt > 0 means a
                    ' row is pending, and the last one is added after the loop.
                    If intCnt > 0 Then
                        '２バイト目以降を追加
                        dsTemp.Tables(0).Rows.Add(tempDR)
                    End If

                    intMeisaiCnt = 1
                    tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット

                    ' Totals restart at zero for each output row and are added to for every line
                    ' placed in it, so they cover only that row's slots.
                    tempDR("RA05C_SUM_GENGAK") = 0
                    tempDR("RA05C_SUM_BAIGAK") = 0

                    ' Header fields are written once per output row, from the reader row that
                    ' opened it.
                    tempDR("RA05C_SYA_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_SYA_CD")          '車axコード        発注ヘッダテーブル
                    tempDR("RA05C_BST_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BST_CD")          'ベストコード
                    tempDR("RA05C_GRP_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_GRP_CD")          'グループコード
                    tempDR("RA05C_MSE_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_MSE_CD")          '店cxコード
                    tempDR("RA05C_TRI_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_CD")          '取引先cxコード

                    If IsDBNull(oleDb.p_oleRdr("DNH_NOU_DT")) OrElse oleDb.p_oleRdr("DNH_NOU_DT") = 0 Then
                        tempDR("RA05C_NOU_DT") = ""
                    Else
                        If blnWSHenkan = True Then
                            '和暦変換
                            tempDR("RA05C_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(oleDb.p_oleRdr("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            tempDR("RA05C_NOU_DT") = CStr(oleDb.p_oleRdr("DNH_NOU_DT"))
                        End If
                    End If
                    tempDR("RA05C_DEN_NO") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_NO")          '伝票番号
                    tempDR("RA05C_DEN_EDA") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_EDA")          '伝票hc番
                    tempDR("RA05C_DAT_KBN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DAT_KBN")          'データ区分
                    tempDR("RA05C_SYA_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_SYA_NM")          '車axコード名称
                    tempDR("RA05C_BST_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BST_NM")          'ベストコード名称
                    tempDR("RA05C_GRP_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_GRP_NM")          'グループコード名称
                    tempDR("RA05C_MSE_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_MSE_NM")          '店cx名称
                    tempDR("RA05C_BUN_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BUN_CD")          '分類コード
                    tempDR("RA05C_DEN_KBN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_KBN")        '伝票区分
                    tempDR("RA05C_TRI_NM1") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_NM1")          '得意先rP
                    tempDR("RA05C_TRI_NM2") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_NM2")          '得意先rQ
                    tempDR("RA05C_TRI_NM3") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_NM3")          '得意先rR

                    If IsDBNull(oleDb.p_oleRdr("DNH_HAT_DT")) OrElse oleDb.p_oleRdr("DNH_HAT_DT") = 0 Then
                        tempDR("RA05C_HAT_DT") = ""
                    Else
                        If blnWSHenkan = True Then
                            '和暦変換
                            tempDR("RA05C_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(oleDb.p_oleRdr("DNH_HAT_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            tempDR("RA05C_HAT_DT") = CStr(oleDb.p_oleRdr("DNH_HAT_DT"))
                        End If
                    End If

                    tempDR("RA05C_BIN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BIN")                    '便
                    tempDR("RA05C_URI_KBN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_URI_KBN")          '売上区分
                    tempDR("RA05C_BIKO") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BIKO")                  '備考
                    tempDR("RA05C_FIL_CHR1") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR1")          '予備1
                    tempDR("RA05C_FIL_CHR2") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR2")          '予備2
                    tempDR("RA05C_FIL_CHR3") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR3")          '予備3
                    tempDR("RA05C_FIL_CHR4") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR4")          '予備4
                    tempDR("RA05C_FIL_CHR5") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR5")          '予備5
                    ' Header spare numbers are read with GetDouble in this layout, unlike the flat
                    ' builder, which uses GetString.
                    tempDR("RA05C_FIL_NUM1") = oleDb.GetDouble(oleDb.p_oleRdr, "DNH_FIL_NUM1")          '予備6
                    tempDR("RA05C_FIL_NUM2") = oleDb.GetDouble(oleDb.p_oleRdr, "DNH_FIL_NUM2")          '予備7
                    tempDR("RA05C_FIL_NUM3") = oleDb.GetDouble(oleDb.p_oleRdr, "DNH_FIL_NUM3")          '予備8
                    tempDR("RA05C_FIL_NUM4") = oleDb.GetDouble(oleDb.p_oleRdr, "DNH_FIL_NUM4")          '予備9
                    tempDR("RA05C_FIL_NUM5") = oleDb.GetDouble(oleDb.p_oleRdr, "DNH_FIL_NUM5")          '予備10

                    If IsDBNull(oleDb.p_oleRdr("DNH_TNH_DT")) Then
                        tempDR("RA05C_TNH_DT") = ""
                    Else
                        If blnWSHenkan = True Then
                            '和暦変換
                            tempDR("RA05C_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(oleDb.p_oleRdr("DNH_TNH_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            tempDR("RA05C_TNH_DT") = CStr(oleDb.p_oleRdr("DNH_TNH_DT"))
                        End If
                    End If

                    '女性時間
                    If IsDBNull(oleDb.p_oleRdr("DNH_JTS_DT")) Then
                        tempDR("RA05C_JTS_DT") = ""
                    Else
                        tempDR("RA05C_JTS_DT") = CStr(oleDb.p_oleRdr("DNH_JTS_DT"))
                    End If

                    intCnt = intCnt + 1                                                             'データセットセットカウント加算

                End If

                ' Unnumbered detail columns are overwritten by each line, so the row keeps the
                ' values of its last line; numbered columns keep one value per slot.
                tempDR("RA05C_GYO_NO") = oleDb.GetString(oleDb.p_oleRdr, "DNM_GYO_NO")          '行番号
                ' The slot number is appended to the column name, so the schema must define these
                ' columns for every slot up to intMaxRows, or the indexer throws.
                tempDR("RA05C_JAN_CD" & intMeisaiCnt) = oleDb.GetString(oleDb.p_oleRdr, "DNM_JAN_CD")          'JANコード
                tempDR("RA05C_SHO_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_CD")          '商品コード
                tempDR("RA05C_HSH_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNM_HSH_CD")          '胸印商品コード
                tempDR("RA05C_SHO_NM" & intMeisaiCnt) = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_NM")          '商品名
                tempDR("RA05C_SHO_KKK") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_KKK")        '商品規格
                tempDR("RA05C_SHO_IRO") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_IRO")        '商品色
                tempDR("RA05C_SHO_SIZ") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_SIZ")        '商品サイズ
                tempDR("RA05C_IRISU" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_IRISU")            '入り数
                tempDR("RA05C_HTN_SU") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_HTN_SU")        '発注数
                tempDR("RA05C_TANI") = oleDb.GetString(oleDb.p_oleRdr, "DNM_TANI")        '単位
                tempDR("RA05C_SU" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_SU")                  '検収数
                tempDR("RA05C_GEN_TAN" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_GEN_TAN")        '原単価
                tempDR("RA05C_BAI_TAN" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_BAI_TAN")        '売単価
                tempDR("RA05C_GEN_GAK" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_GEN_GAK")        '原価金額
                tempDR("RA05C_BAI_GAK" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_BAI_GAK")        '売価金額
                tempDR("RA05C_TEI_SU" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_SU")          '訂正数
                tempDR("RA05C_TEI_HTN") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_HTN")        '訂正発注数
                tempDR("RA05C_TEI_GEN") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_GEN")        '訂正後原単価
                tempDR("RA05C_TEI_BAI") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_BAI")        '訂正後売単価
                tempDR("RA05C_TEI_GNK") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_GNK")        '訂正後原価金額
                tempDR("RA05C_TEI_BIK") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_BIK")        '訂正後売価金額
                tempDR("RA05C_FIL_CHR6") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR1")          '予備1
                tempDR("RA05C_FIL_CHR7") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR2")          '予備2
                tempDR("RA05C_FIL_CHR8") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR3")          '予備3
                tempDR("RA05C_FIL_CHR9") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR4")          '予備4
                tempDR("RA05C_FIL_CHR10") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR5")          '予備5
                tempDR("RA05C_FIL_NUM6") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_FIL_NUM1")          '予備6
                tempDR("RA05C_FIL_NUM7") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_FIL_NUM2")          '予備7
                tempDR("RA05C_FIL_NUM8") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_FIL_NUM3")          '予備8
                tempDR("RA05C_FIL_NUM9") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_FIL_NUM4")          '予備9
                tempDR("RA05C_FIL_NUM10") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_FIL_NUM5")          '予備10
                tempDR("RA05C_KPN_RYU" & intMeisaiCnt) = oleDb.GetString(oleDb.p_oleRdr, "DNM_KPN_RYU")        '騎仗内容略称15文字

                '合計金額
                If IsDBNull(oleDb.GetDouble(oleDb.p_oleRdr, "DNM_GEN_GAK")) = False Then
                    tempDR("RA05C_SUM_GENGAK") += oleDb.GetDouble(oleDb.p_oleRdr, "DNM_GEN_GAK")        '原価金額
                End If

                If IsDBNull(oleDb.GetDouble(oleDb.p_oleRdr, "DNM_BAI_GAK")) = False Then
                    tempDR("RA05C_SUM_BAIGAK") += oleDb.GetDouble(oleDb.p_oleRdr, "DNM_BAI_GAK")        '売価金額 
                End If

            End While

            ' Adds the last row under construction, which the loop never added because no
            ' following key change or wrap occurred.
            If intCnt > 0 Then
                '２バイト目以降を追加
                dsTemp.Tables(0).Rows.Add(tempDR)
            End If

            oleDb.p_oleRdr.Close()
            oleDb.p_oleRdr = Nothing

            ' Zero output rows shows message 10 and returns False.
            If intCnt = 0 Then
                'データ件数が０件の場合
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Return False
            Else
                Return True
            End If

        Else

            ' Same discarded close attempt as in the flat builder when the reader could not be
            ' opened.
            Try
                oleDb.p_oleRdr.Close()
                oleDb.p_oleRdr = Nothing
            Catch
                '例外が発生した時の処理
            End Try


            oleDb = Nothing
            Return False
        End If

    End Function

    '------------------------------------------------------------------------------------
    'Procedure: CreateDS
    'Overview : データセット作成(パレット印刷）パターン2
    '------------------------------------------------------------------------------------
    Public Function LPblnCreateDS_PRANT2(ByVal strSQL As String) As Boolean

        ' Chain mode 7 builder. It first packs lines into dsTemp2 exactly as LPblnCreateDS_PRANT
        ' does. It then walks those packed rows in groups of up to three that share the
        ' MSE+BUN+DEN_KBN key and writes each group into dsTemp three times with RA05C_RPT_KBN set
        ' to 1, 2 and 3. Within each copy the group's rows keep their order.
        Dim intCnt As Integer = 0         'データセットSET件数
        Dim aryIni() As DataRow
        Dim blnWSHenkan As Boolean        'WS版変換するかの判別
        Dim strGetTriCd, strSetTriCd As String
        Dim intMeisaiCnt As Integer = 0
        Dim intMaxMeisaiCnt As Integer = 0

        '和暦変換モード判断
        If ITZ99Z.p_ITZ09E.GetConfInfo("WSHENKAN", _
                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryIni) Then
            '変換する場合
            blnWSHenkan = CBool(aryIni(0)("VALUE"))
        Else
            '変換しない場合
            blnWSHenkan = False
        End If

        'データセットインスタンス化
        Dim dsTemp2 As DataSet = Nothing
        ' dsTemp2 is replaced by dsTemp.Clone, which copies the schema's tables and columns but no
        ' rows, so the packed rows and the final rows share one layout.
        dsTemp2 = New DataSet()
        dsTemp = Nothing
        dsTemp = New DataSet()

        'スキーマーデータセットにロード
        dsTemp.ReadXmlSchema(strSchemaPath)
        dsTemp2 = dsTemp.Clone()

        intMaxMeisaiCnt = intMaxRows

        strGetTriCd = String.Empty
        strSetTriCd = String.Empty

        Dim oleDb As ITZP.ClsITZ09D = ITZ99Z.p_ITZ09D

        'SQL文実行
        If oleDb.OpenReader(oleDb.p_oleRdr, strSQL) Then
            strGetTriCd = String.Empty
            strSetTriCd = String.Empty

            intMaxMeisaiCnt = intMaxRows

            While oleDb.p_oleRdr.Read()

                intMeisaiCnt += 1

                '取引先の変わり目に最大明細を超えていたら
                '新しい行を出力する
                strGetTriCd = strSetTriCd
                strSetTriCd = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_CD") & _
                                oleDb.GetString(oleDb.p_oleRdr, "DNH_MSE_CD") & _
                                oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_NO")

                ' Same wrap-or-key-change rule as the other packing builder; the key here still
                ' uses vendor, shop and slip, while the later grouping uses shop, class and slip
                ' type.
                If intMeisaiCnt Mod intMaxMeisaiCnt = 1 Or strGetTriCd <> strSetTriCd Then

                    ' Packed rows go into the staging dataset, not dsTemp; dsTemp receives only
                    ' the expanded copies below.
                    If intCnt > 0 Then
                        '２バイト目以降を追加
                        dsTemp2.Tables(0).Rows.Add(tempDR)
                    End If

                    intMeisaiCnt = 1
                    tempDR = dsTemp2.Tables(0).NewRow              'データローにスキーマーセット

                    tempDR("RA05C_SUM_GENGAK") = 0
                    tempDR("RA05C_SUM_BAIGAK") = 0

                    tempDR("RA05C_SYA_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_SYA_CD")          '車axコード        発注ヘッダテーブル
                    tempDR("RA05C_BST_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BST_CD")          'ベストコード
                    tempDR("RA05C_GRP_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_GRP_CD")          'グループコード
                    tempDR("RA05C_MSE_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_MSE_CD")          '店cxコード
                    tempDR("RA05C_TRI_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_CD")          '取引先cxコード

                    If IsDBNull(oleDb.p_oleRdr("DNH_NOU_DT")) OrElse oleDb.p_oleRdr("DNH_NOU_DT") = 0 Then
                        tempDR("RA05C_NOU_DT") = ""
                    Else
                        If blnWSHenkan = True Then
                            '和暦変換
                            tempDR("RA05C_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(oleDb.p_oleRdr("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            tempDR("RA05C_NOU_DT") = CStr(oleDb.p_oleRdr("DNH_NOU_DT"))
                        End If
                    End If
                    tempDR("RA05C_DEN_NO") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_NO")          '伝票番号
                    tempDR("RA05C_DEN_EDA") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_EDA")          '伝票hc番
                    tempDR("RA05C_DAT_KBN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DAT_KBN")          'データ区分
                    tempDR("RA05C_SYA_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_SYA_NM")          '車axコード名称
                    tempDR("RA05C_BST_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BST_NM")          'ベストコード名称
                    tempDR("RA05C_GRP_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_GRP_NM")          'グループコード名称
                    tempDR("RA05C_MSE_NM") = oleDb.GetString(oleDb.p_oleRdr, "DNH_MSE_NM")          '店cx名称
                    tempDR("RA05C_BUN_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BUN_CD")          '分類コード
                    tempDR("RA05C_DEN_KBN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_DEN_KBN")        '伝票区分
                    tempDR("RA05C_TRI_NM1") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_NM1")          '得意先rP
                    tempDR("RA05C_TRI_NM2") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_NM2")          '得意先rQ
                    tempDR("RA05C_TRI_NM3") = oleDb.GetString(oleDb.p_oleRdr, "DNH_TRI_NM3")          '得意先rR

                    If IsDBNull(oleDb.p_oleRdr("DNH_HAT_DT")) OrElse oleDb.p_oleRdr("DNH_HAT_DT") = 0 Then
                        tempDR("RA05C_HAT_DT") = ""
                    Else
                        If blnWSHenkan = True Then
                            '和暦変換
                            tempDR("RA05C_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(oleDb.p_oleRdr("DNH_HAT_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            tempDR("RA05C_HAT_DT") = CStr(oleDb.p_oleRdr("DNH_HAT_DT"))
                        End If
                    End If

                    tempDR("RA05C_BIN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BIN")                    '便
                    tempDR("RA05C_URI_KBN") = oleDb.GetString(oleDb.p_oleRdr, "DNH_URI_KBN")          '売上区分
                    tempDR("RA05C_BIKO") = oleDb.GetString(oleDb.p_oleRdr, "DNH_BIKO")                  '備考
                    tempDR("RA05C_FIL_CHR1") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR1")          '予備1
                    tempDR("RA05C_FIL_CHR2") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR2")          '予備2
                    tempDR("RA05C_FIL_CHR3") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR3")          '予備3
                    tempDR("RA05C_FIL_CHR4") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR4")          '予備4
                    tempDR("RA05C_FIL_CHR5") = oleDb.GetString(oleDb.p_oleRdr, "DNH_FIL_CHR5")          '予備5
                    tempDR("RA05C_FIL_NUM1") = oleDb.GetDouble(oleDb.p_oleRdr, "DNH_FIL_NUM1")          '予備6
                    tempDR("RA05C_FIL_NUM2") = oleDb.GetDouble(oleDb.p_oleRdr, "DNH_FIL_NUM2")          '予備7
                    tempDR("RA05C_FIL_NUM3") = oleDb.GetDouble(oleDb.p_oleRdr, "DNH_FIL_NUM3")          '予備8
                    tempDR("RA05C_FIL_NUM4") = oleDb.GetDouble(oleDb.p_oleRdr, "DNH_FIL_NUM4")          '予備9
                    tempDR("RA05C_FIL_NUM5") = oleDb.GetDouble(oleDb.p_oleRdr, "DNH_FIL_NUM5")          '予備10

                    If IsDBNull(oleDb.p_oleRdr("DNH_TNH_DT")) Then
                        tempDR("RA05C_TNH_DT") = ""
                    Else
                        If blnWSHenkan = True Then
                            '和暦変換
                            tempDR("RA05C_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(oleDb.p_oleRdr("DNH_TNH_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            tempDR("RA05C_TNH_DT") = CStr(oleDb.p_oleRdr("DNH_TNH_DT"))
                        End If
                    End If

                    '女性時間
                    If IsDBNull(oleDb.p_oleRdr("DNH_JTS_DT")) Then
                        tempDR("RA05C_JTS_DT") = ""
                    Else
                        tempDR("RA05C_JTS_DT") = CStr(oleDb.p_oleRdr("DNH_JTS_DT"))
                    End If

                    intCnt = intCnt + 1                                                             'データセットセットカウント加算

                End If

                tempDR("RA05C_GYO_NO") = oleDb.GetString(oleDb.p_oleRdr, "DNM_GYO_NO")          '行番号
                tempDR("RA05C_JAN_CD" & intMeisaiCnt) = oleDb.GetString(oleDb.p_oleRdr, "DNM_JAN_CD")          'JANコード
                tempDR("RA05C_SHO_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_CD")          '商品コード
                tempDR("RA05C_HSH_CD") = oleDb.GetString(oleDb.p_oleRdr, "DNM_HSH_CD")          '胸印商品コード
                tempDR("RA05C_SHO_NM" & intMeisaiCnt) = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_NM")          '商品名
                tempDR("RA05C_SHO_KKK") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_KKK")        '商品規格
                tempDR("RA05C_SHO_IRO") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_IRO")        '商品色
                tempDR("RA05C_SHO_SIZ") = oleDb.GetString(oleDb.p_oleRdr, "DNM_SHO_SIZ")        '商品サイズ
                tempDR("RA05C_IRISU" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_IRISU")            '入り数
                tempDR("RA05C_HTN_SU") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_HTN_SU")        '発注数
                tempDR("RA05C_TANI") = oleDb.GetString(oleDb.p_oleRdr, "DNM_TANI")        '単位
                tempDR("RA05C_SU" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_SU")                  '検収数
                tempDR("RA05C_GEN_TAN" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_GEN_TAN")        '原単価
                tempDR("RA05C_BAI_TAN" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_BAI_TAN")        '売単価
                tempDR("RA05C_GEN_GAK" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_GEN_GAK")        '原価金額
                tempDR("RA05C_BAI_GAK" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_BAI_GAK")        '売価金額
                tempDR("RA05C_TEI_SU" & intMeisaiCnt) = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_SU")          '訂正数
                tempDR("RA05C_TEI_HTN") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_HTN")        '訂正発注数
                tempDR("RA05C_TEI_GEN") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_GEN")        '訂正後原単価
                tempDR("RA05C_TEI_BAI") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_BAI")        '訂正後売単価
                tempDR("RA05C_TEI_GNK") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_GNK")        '訂正後原価金額
                tempDR("RA05C_TEI_BIK") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_TEI_BIK")        '訂正後売価金額
                tempDR("RA05C_FIL_CHR6") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR1")      '予備1
                tempDR("RA05C_FIL_CHR7") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR2")      '予備2
                tempDR("RA05C_FIL_CHR8") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR3")      '予備3
                tempDR("RA05C_FIL_CHR9") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR4")      '予備4
                tempDR("RA05C_FIL_CHR10") = oleDb.GetString(oleDb.p_oleRdr, "DNM_FIL_CHR5")     '予備5
                tempDR("RA05C_FIL_NUM6") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_FIL_NUM1")      '予備6
                tempDR("RA05C_FIL_NUM7") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_FIL_NUM2")      '予備7
                tempDR("RA05C_FIL_NUM8") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_FIL_NUM3")      '予備8
                tempDR("RA05C_FIL_NUM9") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_FIL_NUM4")      '予備9
                tempDR("RA05C_FIL_NUM10") = oleDb.GetDouble(oleDb.p_oleRdr, "DNM_FIL_NUM5")      '予備10
                tempDR("RA05C_KPN_RYU" & intMeisaiCnt) = oleDb.GetString(oleDb.p_oleRdr, "DNM_KPN_RYU")        '騎仗内容略称15文字

                '合計金額
                If IsDBNull(oleDb.GetDouble(oleDb.p_oleRdr, "DNM_GEN_GAK")) = False Then
                    tempDR("RA05C_SUM_GENGAK") += oleDb.GetDouble(oleDb.p_oleRdr, "DNM_GEN_GAK")        '原価金額
                End If

                If IsDBNull(oleDb.GetDouble(oleDb.p_oleRdr, "DNM_BAI_GAK")) = False Then
                    tempDR("RA05C_SUM_BAIGAK") += oleDb.GetDouble(oleDb.p_oleRdr, "DNM_BAI_GAK")        '売価金額 
                End If

            End While

            ' Adds the final packed row to the staging table.
            If intCnt > 0 Then
                '２バイト目以降を追加
                dsTemp2.Tables(0).Rows.Add(tempDR)
            End If

            oleDb.p_oleRdr.Close()
            oleDb.p_oleRdr = Nothing

            ' When no lines were read, message 10 is shown here and the method returns before
            ' expansion.
            If intCnt = 0 Then
                'データ件数が０件の場合
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Return False
            End If

        Else

            ' If the reader could not be opened, the method does not return here; it continues
            ' with an empty staging table, and the row check below shows message 10 and returns
            ' False.
            Try
                oleDb.p_oleRdr.Close()
                oleDb.p_oleRdr = Nothing
            Catch
                '例外が発生した時の処理
            End Try

        End If

        '　　　　パレット用のtempをセットする

        '納品日・台帳日（店発日を含める）・取引先毎にパートカウント

        Dim tempRow1, tempRow2, tempRow3 As DataRow
        Dim rowCriteria As DataRow()
        Dim tempCriteria As String
        Dim intpart As Integer
        Dim strClass As String
        Dim i As Integer
        '出力済フラグを付加する
        Dim intPrintFlg As Integer

        ' Groups are flushed when the part counter reaches this value; the counter is incremented
        ' before the test, so at most three rows are ever held in one group.
        intPrintFlg = 4

        ' An empty filter returns every staging row in table order, which follows the reader's
        ' sort order.
        rowCriteria = dsTemp2.Tables(0).Select("")

        ' This catches the empty staging table, including the path where the reader never opened.
        If rowCriteria.Length = 0 Then
            'データ件数が０件の場合
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
            Return False
        End If

        For i = 0 To CInt(rowCriteria.Length) - 1
            ' tempDR is reused as the loop cursor; afterwards it points at whichever row was added
            ' last.
            tempDR = rowCriteria(i)
            intpart = intpart + 1

            ' The first row's key is seeded into strClass, so row 0 is not treated as a key
            ' change.
            If i = 0 Then
                strClass = CStr(tempDR.Item("RA05C_MSE_CD") & _
                            tempDR.Item("RA05C_BUN_CD") & _
                            tempDR.Item("RA05C_DEN_KBN"))
            Else
                strClass = tempCriteria
            End If
            tempCriteria = CStr(tempDR.Item("RA05C_MSE_CD") & _
                            tempDR.Item("RA05C_BUN_CD") & _
                            tempDR.Item("RA05C_DEN_KBN"))

            ' Flushes the rows before the current one when the key changes or a fourth row
            ' arrives. Example with keys A, A, B: at the B row the counter is 3, so rows 0 and 1
            ' are flushed as a group of two and the counter is reset to 1. The B row is written by
            ' the tail flush after the loop.
            If strClass <> tempCriteria Or (intPrintFlg - intpart) = 0 Then

                ' The number of rows to flush is one less than the counter, because the current
                ' row belongs to the next group; the cases take that many rows ending just before
                ' index i.
                Select Case intpart - 1

                    Case 1
                        ' Single-row group: the same row is written three times with report kinds
                        ' 1, 2 and 3.
                        tempRow1 = rowCriteria(i - 1)

                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        ' Assigning ItemArray copies every column value into a new dsTemp row,
                        ' which works because both tables come from the same schema; only
                        ' RA05C_RPT_KBN is then changed.
                        tempDR.ItemArray = tempRow1.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "1"
                        dsTemp.Tables(0).Rows.Add(tempDR)

                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow1.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "2"
                        dsTemp.Tables(0).Rows.Add(tempDR)
                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow1.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "3"
                        dsTemp.Tables(0).Rows.Add(tempDR)

                    Case 2
                        ' Two-row group: both rows with kind 1, then both with kind 2, then both
                        ' with kind 3, giving six output rows.
                        tempRow1 = rowCriteria(i - 2)
                        tempRow2 = rowCriteria(i - 1)
                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow1.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "1"
                        dsTemp.Tables(0).Rows.Add(tempDR)

                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow2.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "1"
                        dsTemp.Tables(0).Rows.Add(tempDR)

                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow1.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "2"
                        dsTemp.Tables(0).Rows.Add(tempDR)

                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow2.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "2"
                        dsTemp.Tables(0).Rows.Add(tempDR)

                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow1.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "3"
                        dsTemp.Tables(0).Rows.Add(tempDR)

                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow2.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "3"
                        dsTemp.Tables(0).Rows.Add(tempDR)

                    Case 3
                        ' Three-row group: the three rows are written as a block for kind 1, then
                        ' kind 2, then kind 3, giving nine output rows.
                        tempRow1 = rowCriteria(i - 3)
                        tempRow2 = rowCriteria(i - 2)
                        tempRow3 = rowCriteria(i - 1)
                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow1.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "1"
                        dsTemp.Tables(0).Rows.Add(tempDR)
                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow2.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "1"
                        dsTemp.Tables(0).Rows.Add(tempDR)
                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow3.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "1"
                        dsTemp.Tables(0).Rows.Add(tempDR)


                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow1.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "2"
                        dsTemp.Tables(0).Rows.Add(tempDR)
                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow2.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "2"
                        dsTemp.Tables(0).Rows.Add(tempDR)
                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow3.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "2"
                        dsTemp.Tables(0).Rows.Add(tempDR)

                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow1.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "3"
                        dsTemp.Tables(0).Rows.Add(tempDR)
                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow2.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "3"
                        dsTemp.Tables(0).Rows.Add(tempDR)
                        tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                        tempDR.ItemArray = tempRow3.ItemArray
                        tempDR.Item("RA05C_RPT_KBN") = "3"
                        dsTemp.Tables(0).Rows.Add(tempDR)

                End Select
                ' The current row opens the new group, so the counter restarts at 1, not 0.
                intpart = 1
            End If

        Next

        ' The counter ends between 1 and 3 because it resets whenever it reaches 4, and it is at
        ' least 1 because the staging table is not empty. The last that many staging rows form the
        ' final group and are tripled the same way.
        Select Case intpart

            Case 1
                tempRow1 = rowCriteria(CInt(rowCriteria.Length - 1))

                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow1.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "1"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow1.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "2"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow1.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "3"
                dsTemp.Tables(0).Rows.Add(tempDR)

            Case 2
                tempRow1 = rowCriteria(CInt(rowCriteria.Length - 2))
                tempRow2 = rowCriteria(CInt(rowCriteria.Length - 1))
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow1.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "1"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow2.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "1"
                dsTemp.Tables(0).Rows.Add(tempDR)

                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow1.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "2"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow2.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "2"
                dsTemp.Tables(0).Rows.Add(tempDR)

                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow1.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "3"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow2.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "3"
                dsTemp.Tables(0).Rows.Add(tempDR)

            Case 3
                tempRow1 = rowCriteria(CInt(rowCriteria.Length - 3))
                tempRow2 = rowCriteria(CInt(rowCriteria.Length - 2))
                tempRow3 = rowCriteria(CInt(rowCriteria.Length - 1))
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow1.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "1"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow2.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "1"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow3.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "1"
                dsTemp.Tables(0).Rows.Add(tempDR)

                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow1.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "2"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow2.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "2"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow3.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "2"
                dsTemp.Tables(0).Rows.Add(tempDR)

                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow1.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "3"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow2.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "3"
                dsTemp.Tables(0).Rows.Add(tempDR)
                tempDR = dsTemp.Tables(0).NewRow              'データローにスキーマーセット
                tempDR.ItemArray = tempRow3.ItemArray
                tempDR.Item("RA05C_RPT_KBN") = "3"
                dsTemp.Tables(0).Rows.Add(tempDR)
        End Select

        ' Success here means dsTemp holds the tripled rows; dsTemp2 is discarded.
        Return True

    End Function

    ''' <summary>
    ''' Stamps DNH_DHK_DT with strNow on the headers selected by the screen's filters. The WHERE
    ''' clause repeats LPstrMakeSQL's conditions so that it matches the headers that were printed.
    ''' It is only called in unissued mode, so the DHK_DT IS NULL branch applies. Returns the
    ''' Boolean result of the helper's Execute.
    ''' </summary>
    Private Function LPblnUpdDNH() As Boolean

        Dim strWk As String
        ' Same intake encoding as in LPstrMakeSQL: 1 both, 2 online only, 3 telephone only, 0
        ' neither.
        Dim intJtai As Integer = 0

        '明細の部分を作成              '  発注ヘッダテーブル ---------------------------------------------------------------------------

        strWk = "update ITTDNH set "
        ' strNow was set at the start of the same toolbar click, so this value matches the run
        ' that printed the rows.
        strWk = strWk & "DNH_DHK_DT = '" & strNow & "'"
        strWk = strWk & " where ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strWk = strWk & " and ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine

        '受注形態
        If chkOnline.Checked = True Then
            'Ｏカラー
            If chkTel.Checked Then
                'ＯカラーＴカラー
                intJtai = 1
            Else
                'Ｏカラー、Ｔカラーなし
                intJtai = 2
                ' Online-only filter, identical to the SELECT's.
                strWk = strWk & " and ITTDNH.DNH_RCV_DT IS NOT NULL " & vbNewLine
                strWk = strWk & " and ITTDNH.DNH_TEL_DT IS NULL " & vbNewLine
            End If
        Else
            If chkTel.Checked Then
                'Tカラー、Ｏカラーなし
                intJtai = 3
                ' Telephone-only filter, identical to the SELECT's.
                strWk = strWk & " and ITTDNH.DNH_RCV_DT IS NULL " & vbNewLine
                strWk = strWk & " and ITTDNH.DNH_TEL_DT IS NOT NULL " & vbNewLine
            Else
            End If
        End If

        ' Received-date matching mirrors the SELECT, including the either-column match when both
        ' intake types are checked.
        If rdoJyusin.Checked = True Then
            Select Case intJtai
                Case 1
                    'ＯカラーＴカラー
                    strWk = strWk & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strWk = strWk & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                    strWk = strWk & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strWk = strWk & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbNewLine
                Case 2
                    'Ｏカラー、Ｔカラーなし
                    strWk = strWk & " and Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strWk = strWk & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                Case 3
                    'Tカラー、Ｏカラーなし
                    strWk = strWk & " and Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strWk = strWk & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
            End Select
        End If

        If rdoNouhin.Checked = True Then
            ' Delivery date is compared as the unquoted yyyyMMdd value, as in the SELECT.
            strWk = strWk & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
        End If

        If rdoDen.Checked = True Then
            ' Slip range, single bound and quote doubling follow the SELECT exactly; a change to
            ' one must be copied to the other.
            If Trim(txtFrom.Text) <> String.Empty And Trim(txtTo.Text) <> String.Empty Then
                strWk = strWk & " and ITTDNH.DNH_DEN_NO BETWEEN '" & Replace(Trim(txtFrom.Text), "'", "''") & "' and '" & Replace(Trim(txtTo.Text), "'", "''") & "'" & vbNewLine
            ElseIf Trim(txtFrom.Text) <> String.Empty Then
                strWk = strWk & " and ITTDNH.DNH_DEN_NO = '" & Replace(Trim(txtFrom.Text), "'", "''") & "'" & vbNewLine
            ElseIf Trim(txtTo.Text) <> String.Empty Then
                strWk = strWk & " and ITTDNH.DNH_DEN_NO = '" & Replace(Trim(txtTo.Text), "'", "''") & "'" & vbNewLine
            End If
        End If

        ' In unissued mode this keeps the update to headers that still have no issue timestamp.
        If rdoReissue.Checked = True Then
            strWk = strWk & " and ITTDNH.DNH_DHK_DT IS NOT NULL " & vbNewLine
        Else
            strWk = strWk & " and ITTDNH.DNH_DHK_DT IS NULL " & vbNewLine
        End If

        ' Deleted headers are excluded, as in the SELECT.
        strWk = strWk & " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine           '削除フラグ

        If ITZ99Z.p_ITZ09D.Execute(strWk) = True Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region '帳票印刷時のイベントプロシージャー


    '************************************************
    'PrintReport
    'オーナー保管ファイル作成時印刷処理
    '************************************************
    Public Function PrintReport() As Boolean
        ' Public print entry that prints the current dsTemp without rebuilding it. It chooses the
        ' report ID from MAXROWS and chain mode as the toolbar handler does, but it does not look
        ' up or check a schema path. Returns the report class's print result, or False when the
        ' report path is missing.
        Dim aryIni() As DataRow         'セットiniファイル
        Dim strReportId As String       '印刷帳票ID
        Dim strIniValue As String = ""  '情報用変数

        ' When dsTemp is Nothing, nothing is assigned, so the function returns False, the default
        ' for Boolean.
        If Not IsNothing(dsTemp) Then

            '印刷するデータ数を取得
            strReportId = Nothing
            With ITZ99Z.p_ITZ09E
                ' MAXROWS is read again here, so this path does not depend on an earlier toolbar
                ' click having set intMaxRows.
                If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), aryIni) Then
                    intMaxRows = Val(aryIni(0)("VALUE"))
                End If
            End With

            ' Same mapping as the toolbar handler: 1-6 gives A, 7-9 gives B, anything else leaves
            ' the ID unset unless chain mode 7 applies.
            Select Case intMaxRows
                Case 1 To 6
                    '「20方式」
                    strReportId = strReportID_A
                Case 7 To 9
                    '「30方式」
                    strReportId = strReportID_B
                Case Is >= 10      '合理化用
                    '「30方式」
            End Select
            'チェーン用
            Select Case ITZ99Z.p_intChainMod
                ' Chain mode 7 always uses report C.
                Case 7
                    strReportId = strReportID_C
            End Select

            '帳票OCX設置場所を取得
            strReportPath = String.Empty
            ' Resolves the report file for the chosen ID from the system config.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportId, "REPORT", _
                                    ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryIni) Then

                If Not IsDBNull(aryIni(0)("VALUE")) Then
                    strIniValue = CStr(aryIni(0)("VALUE"))
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strIniValue)
                End If

            End If

            'パスの存在チェック　、スキーマーファイルのセット
            If strReportPath = String.Empty Then
                ' A missing report path shows message 4 and returns False before any report object
                ' is created.
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                Return False
            End If

            '印刷処理を行う

            'レポートクラス
            Dim oClsITZ014 As New ITZP.ClsITZ014(ITZ99Z)
            '印刷内容を設定
            oClsITZ014.PrepareReport(strReportPath, strReportId, dsTemp)

            '印刷処理
            If oClsITZ014.PrintReport() = False Then
                ' The return value passes through ClsITZ014.PrintReport's Boolean result
                ' unchanged.
                Return False
            Else
                Return True
            End If

        End If

    End Function

    ''' <summary>
    ''' Fills cboJyusin with a blank entry followed by the distinct receive and telephone
    ''' timestamps, merged into one descending list without duplicates. It then fills cboNouhin with
    ''' distinct delivery dates as yyyy/MM/dd text through GetCboString. LPstrMakeSQL and
    ''' LPblnUpdDNH later parse these combo values with CDate.
    ''' </summary>
    Private Sub LPblnSetcboDate()
        Dim strSQL As String
        ' Slot 0 holds a run of spaces, so the first item in each combo is blank and trims to
        ' empty in LPblnDataCheck.
        Dim aryDate() As Object = {New Object}
        aryDate(0) = "         "
        Dim intLoop1 As Integer = 0
        Dim intLoop2, intLoop3 As Integer
        ' Local variable that hides the field of the same name; it only records the list length at
        ' the start of each merge step.
        Dim intMaxRows As Integer

        strSQL = " SELECT DISTINCT ITTDNH.DNH_RCV_DT as RCV_DT" & vbNewLine
        strSQL = strSQL & " FROM ITTDNH " & vbNewLine
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_RCV_DT IS NOT NULL" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine      '削除フラグ
        strSQL = strSQL & " ORDER BY ITTDNH.DNH_RCV_DT DESC"

        ' Chain mode 8 skips the receive-timestamp query, so its received-date list contains only
        ' telephone timestamps.
        Select Case ITZ99Z.p_intChainMod
            Case 8
            Case Else
                Dim oleDB As ITZP.ClsITZ09D = ITZ99Z.p_ITZ09D
                If oleDB.OpenReader(oleDB.p_oleRdr, strSQL) = True Then
                    Do While oleDB.p_oleRdr.Read
                        intLoop1 = intLoop1 + 1

                        ' The array grows by one for each value, so index 0 keeps the blank entry
                        ' and the values start at index 1 in descending order.
                        ReDim Preserve aryDate(intLoop1)
                        aryDate(intLoop1) = New Object
                        aryDate(intLoop1) = oleDB.GetString(oleDB.p_oleRdr, "RCV_DT")
                    Loop
                End If

                oleDB.p_oleRdr.Close()
                oleDB = Nothing
        End Select

        strSQL = " SELECT DISTINCT ITTDNH.DNH_TEL_DT as TEL_DT " & vbNewLine
        strSQL = strSQL & " FROM ITTDNH " & vbNewLine
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_TEL_DT IS NOT NULL" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine      '削除フラグ
        strSQL = strSQL & " ORDER BY ITTDNH.DNH_TEL_DT DESC "

        ' Second query on the shared helper; the first reader was closed above, so p_oleRdr can be
        ' reopened.
        Dim oleDB2 As ITZP.ClsITZ09D = ITZ99Z.p_ITZ09D

        If oleDB2.OpenReader(oleDB2.p_oleRdr, strSQL) = True Then
            Do While oleDB2.p_oleRdr.Read
                ' The list length is snapshotted for each telephone value, so entries inserted for
                ' earlier values are included in the scan.
                intMaxRows = intLoop1
                ' Insertion into the descending list. An equal entry skips the value; a larger
                ' entry continues the scan; the first smaller entry triggers an insert at that
                ' position. Example: for the list blank, X3, X1 and a new X2 between them, X3 is
                ' larger so the scan continues, X1 is smaller, so X1 moves up one and X2 takes its
                ' place, giving blank, X3, X2, X1.
                For intLoop2 = 1 To intMaxRows
                    If aryDate(intLoop2) = oleDB2.GetString(oleDB2.p_oleRdr, "TEL_DT") Then
                        ' Continue Do leaves the inner For as well, so the duplicate is dropped
                        ' and the next reader row is read.
                        Continue Do
                    ElseIf aryDate(intLoop2) > oleDB2.GetString(oleDB2.p_oleRdr, "TEL_DT") Then
                    ElseIf aryDate(intLoop2) < oleDB2.GetString(oleDB2.p_oleRdr, "TEL_DT") Then
                        intLoop1 = intLoop1 + 1
                        ReDim Preserve aryDate(intLoop1)
                        aryDate(intLoop1) = New Object
                        ' Entries are shifted upward from the end down to the insert position, so
                        ' none are overwritten before they are moved.
                        For intLoop3 = intLoop1 - 1 To intLoop2 Step -1
                            aryDate(intLoop3 + 1) = aryDate(intLoop3)
                        Next intLoop3
                        aryDate(intLoop2) = oleDB2.GetString(oleDB2.p_oleRdr, "TEL_DT")
                        Continue Do
                    End If
                Next intLoop2

                ' Reached only when every existing entry is larger, so the new value goes at the
                ' end, keeping the order descending.
                intLoop1 = intLoop1 + 1

                ReDim Preserve aryDate(intLoop1)
                aryDate(intLoop1) = New Object
                aryDate(intLoop1) = oleDB2.GetString(oleDB2.p_oleRdr, "TEL_DT")
            Loop
            oleDB2.p_oleRdr.Close()
        End If
        oleDB2 = Nothing

        cboJyusin.Items.Clear()
        ' The combo is filled from a copy of the array, so the later refill of aryDate for
        ' delivery dates does not change these items.
        cboJyusin.Items.AddRange(CType(aryDate.Clone, Object()))

        ' Mode 8 lists delivery dates only for headers with a telephone timestamp; other modes
        ' list every non-null DNH_TNH_DT.
        Select Case ITZ99Z.p_intChainMod
            Case 8
                strSQL = ""
                ' The eight-character DNH_TNH_DT is split with Mid into 4, 2 and 2 characters and
                ' joined with slashes, so yyyyMMdd becomes yyyy/MM/dd. LPstrMakeSQL parses that
                ' text with CDate and formats it back to yyyyMMdd.
                strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbNewLine
                strSQL = strSQL & " FROM ITTDNH " & vbNewLine
                strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
                strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
                strSQL = strSQL & " And ITTDNH.DNH_TEL_DT IS NOT NULL " & vbNewLine
                strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbNewLine
                strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine      '削除フラグ
                strSQL = strSQL & " ORDER BY Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) DESC"

            Case Else
                strSQL = ""
                strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbNewLine
                strSQL = strSQL & " FROM ITTDNH " & vbNewLine
                strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
                strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
                strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbNewLine
                strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine      '削除フラグ
                strSQL = strSQL & " ORDER BY Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) DESC"
        End Select

        ' GetCboString runs the delivery-date query with aryDate as its first argument; the code
        ' below then reads aryDate's length to decide whether to refill the combo.
        Call ITZ99Z.p_ITZ09G.GetCboString(aryDate, 0, strSQL, True)
        ' An empty result leaves cboNouhin's existing items as they were; otherwise the combo is
        ' cleared and refilled from a copy of the array.
        If aryDate.GetLength(0) = 0 Then
        Else
            cboNouhin.Items.Clear()
            cboNouhin.Items.AddRange(CType(aryDate.Clone, Object()))
        End If
    End Sub
End Class
