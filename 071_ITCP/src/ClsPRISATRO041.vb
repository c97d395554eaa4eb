' Builds and prints a per-slip report (ID RPTITC042) from ITTDNH headers totalled with their
' ITTDNM detail lines, for the chain and vendor codes held in ITZ99Z and one date chosen in
' cboSyoriDate. When printing is confirmed, it stamps DNH_SHH_DT on those headers. On load the
' form applies screen configuration, hides the Home and Save toolbar buttons and fills
' cboSyoriDate with the distinct dates found in ITTDNH. A toolbar click runs a fixed order of
' steps: LPblnDataCheck, the report and schema path lookup, LPblnCreateDS or LPblnCreateDS_V2
' (chosen by p_intChainMod) to fill dsTemp, ClsITZ014 to preview or print, and then LPblnUpdDNH.
' All database, message, log and configuration calls go through the shared ITZ99Z object.
Imports System.ComponentModel
Public Class ClsPRISATRO041
    Inherits ITZP.ClsITZ013

#Region "共通領域"

#Region  "クラス変数"
    ''' <summary>
    ''' Shared helper object used for every configuration, database, message, log and history call
    ''' in this form; it must be set before OnLoad runs.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private PRISATRO099 As ClsPRISATRO099

    ''' <summary>
    ''' Full path of the report layout, rebuilt on each print click from the REPORT/REPORT
    ''' configuration entry; it stays empty if that entry is missing.
    ''' </summary>
    Private strReportPath As String
    Private strReportID As String
    ''' <summary>
    ''' Report data set, replaced on each print click with a new DataSet whose tables come from the
    ''' XSD at strSchemaPath; its first table receives one row per query row.
    ''' </summary>
    Public dsTemp As DataSet
    Public drTemp As DataRow
    ''' <summary>
    ''' Full path of the XSD that shapes dsTemp, rebuilt on each click from the REPORT/SCHEMA
    ''' configuration entry.
    ''' </summary>
    Private strSchemaPath As String
    ''' <summary>
    ''' Timestamp text written into DNH_SHH_DT; only LPblnUpdDNH sets it, just before the UPDATE is
    ''' built.
    ''' </summary>
    Private strNow As String
    ''' <summary>
    ''' Creates its own ITZ99Z and PRISATRO099 instances, so this form does not share state with the
    ''' caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        strReportID = "RPTITC042"
        dsTemp = New DataSet
        InitializeComponent()

        ITZ99Z = New ITZP.ClsITZ99Z
        PRISATRO099 = New ClsPRISATRO099
    End Sub

    ''' <summary>
    ''' Reuses the caller's ITZ99Z, so chain and vendor codes, configuration and database readers
    ''' are shared with the calling screen; paraMODE is not read in this class.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                    ByRef paraPRISATRO099 As ClsPRISATRO099, _
                    ByVal paraMODE As Integer)
        MyBase.New()
        strReportID = "RPTITC042"
        dsTemp = New DataSet
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099
    End Sub
#End Region

#End Region

#Region "画面処理"


#Region "OnLoad"
    ''' <summary>
    ''' MyBase.OnLoad is not called here, so handlers attached to the Load event are not raised; all
    ''' start-up work runs in this override.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        '************************************
        '画面構成定義（コントロールプロパティ）
        '************************************
        If ITZ99Z.p_ITZ09E.GetConfFile("ITCP", "PRISATRO04") Then
            ' These properties are applied only when GetConfFile returns True; otherwise the form
            ' keeps its designer settings.
            With ITZ99Z.p_ITZ09E
                'フォームプロパティ設定
                .SetFrmProp("ClsPRISATRO041", Me, .p_dsFuncConf.Tables("PRISATRO04"))
                'ラベルプロパティ設定
                .SetCtlProp(Me.Name, lblSyoriDate, .p_dsFuncConf.Tables("PRISATRO04"))
            End With
        End If


        '************************************
        '表示状態制御（起動時）
        '************************************
        Call LP_SetDisplayStatus()

        ' The combo is filled after the toolbar state is set, so the form only shows after both
        ' are done.
        LP_InitForm()
        Refresh()
        ' The start entry written here pairs with the end entry written in OnClosed, using the
        ' same form name.
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                         ITZ99Z.p_strChainCD, _
                                         ITZ99Z.p_strChainNM, _
                                         ITZ99Z.p_strVenderCD, _
                                         ITZ99Z.p_strVenderNM, _
                                         ITZ99Z.p_ITZ09C.GetFormName(CType(Me, System.Windows.Forms.Form)), _
                                         ITZ99Z.p_ITZ09C.GetFormName(CType(Me, System.Windows.Forms.Form)) & "開始")
    End Sub
#End Region

#Region "OnClosing"
    ''' <summary>
    ''' This override is empty and does not call MyBase.OnClosing, so Closing event handlers are not
    ''' raised and the close always goes ahead.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

    End Sub
#End Region

#Region "OnClosed"
    ''' <summary>
    ''' Drops the configuration loaded in OnLoad under the same ITCP/PRISATRO04 keys, then logs the
    ''' end of the screen.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '************************************
        '画面構成定義（終了処理）
        '************************************
        ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO04")

        '************************************
        '   OP履歴テーブル書き込み
        '************************************
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                         ITZ99Z.p_strChainCD, _
                                         ITZ99Z.p_strChainNM, _
                                         ITZ99Z.p_strVenderCD, _
                                         ITZ99Z.p_strVenderNM, _
                                         ITZ99Z.p_ITZ09C.GetFormName(CType(Me, System.Windows.Forms.Form)), _
                                         ITZ99Z.p_ITZ09C.GetFormName(CType(Me, System.Windows.Forms.Form)) & "終了")
    End Sub
#End Region

#Region "ToolBar領域"
#Region "ActivatedToolBar"
    ''' <summary>
    ''' Hides the Home and Save buttons and clears their tool tips; it runs again at the end of
    ''' every toolbar click, so they stay hidden after a print.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()

        '新規処理用ツールバー
        tbbHome.Visible = False
        tbbHome.ToolTipText = ""
        tbbSave.Visible = False
        tbbSave.ToolTipText = ""

    End Sub
#End Region

#End Region

#Region "Enabled"


#End Region

#Region "フォーム内イベント"
    ''' <summary>
    ''' Only fills the date combo; any other start-up state for the form belongs here.
    ''' </summary>
    Private Sub LP_InitForm()
        ' 処理年月所得
        Call LPblnSetcboDate()

    End Sub

#End Region
#Region "ConrlEvent"

#Region "ToolBar"

#Region ""
    ''' <summary>
    ''' ボタンクリックメソッド
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Filled by GetConfInfo; only the VALUE column of its first row is read.
        Dim drMSG() As DataRow

        '******************************
        '変数宣言
        '******************************
        Dim cl As Object
        ' Holds the raw configuration value before it is combined with the base report or schema
        ' folder.
        Dim strTMP As String = ""

        '************************************
        'クリックされたボタンにより処理を分岐
        '************************************
        With CType(sender, System.Windows.Forms.Control)
            ' The handler serves both toolbars: the exit toolbar closes the form at once, while
            ' the main toolbar falls through to the button dispatch below, and any other sender is
            ' ignored.
            Select Case .Name
                Case "ctlToolBar_Exit"
                    '終了ボタン
                    MyBase.Close()
                    Exit Sub
                Case "ctlToolBar"
                Case Else
                    Exit Sub
            End Select
        End With

        '************************************
        'クリックされたボタンにより処理を分岐
        '************************************
        With ctlToolBar
            ' Only buttons at index 2 and 3 act. Index 3 opens the preview dialog and index 2
            ' prints directly; every other index drops through to re-enabling the form and
            ' resetting the toolbar.
            Select Case .Buttons.IndexOf(e.Button)
                Case 2, 3

                    ' Stops before any configuration or database access when no date is chosen, so
                    ' the CDate calls in the query builders only see non-blank text.
                    If Not LPblnDataCheck() Then
                        Exit Select
                    End If

                    ' Cleared first so that a missing or null configuration value leaves it empty,
                    ' which the check below turns into message 3.
                    strReportPath = String.Empty

                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drMSG) = True Then
                        If Not IsDBNull(drMSG(0)("VALUE")) Then
                            strTMP = drMSG(0)("VALUE")
                            strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strTMP)
                        End If
                    End If

                    ' Cleared for the same reason; an empty schema path leads to message 4 below.
                    strSchemaPath = String.Empty

                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drMSG) = True Then
                        If Not IsDBNull(drMSG(0)("VALUE")) Then
                            strTMP = drMSG(0)("VALUE")
                            strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strTMP)
                        End If
                    End If

                    ''帳票パス存在チェック
                    If strReportPath = String.Empty Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(3, vbNullString, CType(Me, System.Windows.Forms.Form).Text)
                        Exit Select
                    ElseIf strSchemaPath = String.Empty Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, vbNullString, CType(Me, System.Windows.Forms.Form).Text)
                        Exit Select
                    End If


                    ' Chain mode 1 uses the query that also groups by DNH_DAT_KBN; every other
                    ' mode uses LPblnCreateDS. Either one reports its own errors, so a failure
                    ' just leaves the Select.
                    If ITZ99Z.p_intChainMod = 1 Then
                        If Not LPblnCreateDS_V2() Then
                            Exit Select
                        End If
                    Else
                        If Not LPblnCreateDS() Then
                            Exit Select
                        End If
                    End If

                    ' The form stays disabled while the report window is open and is re-enabled
                    ' after the Select on every path, including the early exits.
                    Me.Enabled = False

                    'プレビュー用フォーム表示制御
                    cl = New ITZP.ClsITZ014(ITZ99Z)

                    ' PrepareReport takes the layout path, the report ID and the freshly built
                    ' dsTemp; if it returns False, message 3 is shown and nothing is printed or
                    ' updated.
                    If CType(cl, ITZP.ClsITZ014).PrepareReport(strReportPath, strReportID, dsTemp) Then

                        If (ctlToolBar.Buttons.IndexOf(e.Button) = 3) Then
                            ' プレビューを印刷する場合

                            CType(cl, ITZP.ClsITZ014).ShowDialog()

                            ' The DNH_SHH_DT stamp depends on the p_ITZ014_IsPrinted flag on
                            ' ITZ99Z, not on the dialog result, so closing the preview without
                            ' printing leaves the headers unchanged.
                            If ITZ99Z.p_ITZ014_IsPrinted Then
                                If Not LPblnUpdDNH() Then
                                    'エラーメッセージ出して
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "出荷報告発行日時の更新に失敗しました。", CType(Me, System.Windows.Forms.Form).Text)
                                End If
                            End If
                        Else
                            ' Prints without showing the preview; the same printed flag then
                            ' decides whether the headers are stamped.
                            CType(cl, ITZP.ClsITZ014).PrintReport()
                            'プレビューを印刷しない場合
                            ' 更新処理を行う。
                            If ITZ99Z.p_ITZ014_IsPrinted Then
                                If Not LPblnUpdDNH() Then
                                    'エラーメッセージ出して
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "出荷報告発行日時の更新に失敗しました。", CType(Me, System.Windows.Forms.Form).Text)
                                End If
                            End If

                        End If
                        ' The form is disposed here and cl is cleared, so the Dispose after the
                        ' Select only runs when PrepareReport returned False.
                        CType(cl, ITZP.ClsITZ014).Dispose()
                        cl = Nothing
                    Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(3, vbNullString, CType(Me, System.Windows.Forms.Form).Text)
                    End If


            End Select
        End With

        ' Reached after every branch of the dispatch, including the validation and query exits
        ' that never disabled the form.
        Me.Enabled = True

        ' cl is still Nothing when the path never created the report object, so this Dispose only
        ' runs after a failed PrepareReport.
        If Not IsNothing(cl) Then
            CType(cl, ITZP.ClsITZ014).Dispose()
        End If

        LP_SetDisplayStatus()

    End Sub
#End Region

    ''' <summary>
    ''' Fills dsTemp with one row per slip number for the selected date and returns False on a
    ''' schema error, a reader failure or an empty result. A reader failure gives False through the
    ''' Function's default return value, with no message.
    ''' </summary>
    Public Function LPblnCreateDS() As Boolean

        '//**********************
        '//  変数定義
        '//**********************
        Dim strSQLSTR As String
        ' This local shadows the public drTemp field, so the field is not changed by building the
        ' report.
        Dim drTemp As DataRow

        Dim lngCnt As Integer = 0

        '//**********************
        '//  SQL作成
        '//**********************
        dsTemp = Nothing
        dsTemp = New DataSet()

        ' The XSD must load before the rows are added, because the RC042_ column names used below
        ' exist only once the schema has created the table.
        Try
            'XSDファイル読込
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch exc As Exception
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, vbNullString, CType(Me, System.Windows.Forms.Form).Text)
            Call ITZ99Z.WriteLog(Me.Text, _
                                 "LPblnCreateDS", _
                                 "スキーマパス=" & strSchemaPath, _
                                 exc.Message)
            Return False
        End Try

        strSQLSTR = "SELECT " & vbCrLf
        ' Detail values are summed while header values are taken with MAX, so one slip that joins
        ' to several ITTDNM lines still gives a single row with one set of header fields.
        strSQLSTR += " MAX(ITTDNH.DNH_SHS_DT) as SHS, " & vbCrLf
        ' NOU_DT is taken from DNH_TNH_DT, the same column the WHERE clause filters on, not from
        ' DNH_NOU_DT.
        strSQLSTR += " MAX(ITTDNH.DNH_TNH_DT) as NOU_DT, " & vbCrLf
        strSQLSTR += " ITTDNH.DNH_DEN_NO as DEN_NO, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_BUN_CD) as BUN_CD, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_MSE_CD) as MSE_CD, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_MSE_NM) as MSE_NM, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_GRP_CD) as GRP_CD, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_GRP_NM) as GRP_NM, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_SYA_CD) as SYA_CD, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_SYA_NM) as SYA_NM, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_TRI_CD) as TRI_CD, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_TRI_NM1) as TRI_NM1, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_TRI_NM2) as TRI_NM2, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_TRI_NM3) as TRI_NM3, " & vbCrLf
        strSQLSTR += " SUM(DNM_SU) as SUM_SU, " & vbCrLf
        strSQLSTR += " SUM(DNM_HTN_SU) as SUM_HTN_SU, " & vbCrLf
        strSQLSTR += " SUM(DNM_GEN_GAK) as SUM_GEN_GAK, " & vbCrLf
        strSQLSTR += " SUM(DNM_BAI_GAK) as SUM_BAI_GAK " & vbCrLf
        ' Only chain mode 6 adds SUM_OPT_GAK; the mode 6 branch in the read loop depends on this
        ' column being present.
        If ITZ99Z.p_intChainMod = 6 Then
            strSQLSTR += " ,SUM(DNM_FIL_NUM1) as SUM_OPT_GAK " & vbCrLf
        End If
        ' The LEFT JOIN keeps headers that have no detail lines; their SUM columns come back null
        ' and are passed to GetDouble.
        strSQLSTR += " FROM ITTDNH LEFT JOIN ITTDNM ON" & vbCrLf
        strSQLSTR += " (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQLSTR += " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQLSTR += " AND (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD)" & vbCrLf
        strSQLSTR += " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO)  " & vbCrLf
        strSQLSTR += " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQLSTR += " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        ' Single quotes in the codes are doubled so the text cannot close the SQL string literal.
        strSQLSTR += " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' The combo text is turned into a yyyyMMdd number and compared without quotes, so the
        ' slash-separated combo date matches the numeric DNH_TNH_DT; text that CDate cannot parse
        ' raises an error here.
        strSQLSTR += " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboSyoriDate.Text), "yyyyMMdd") & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' Grouping also by store, vendor and chain keeps slips with the same number but different
        ' keys apart; rows are ordered by slip number.
        strSQLSTR += " GROUP BY ITTDNH.DNH_DEN_NO,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_TRI_CD,DNH_SYA_CD" & vbCrLf
        strSQLSTR += " ORDER BY ITTDNH.DNH_DEN_NO"

        '//**********************
        '//  SQL発行
        '//**********************
        With ITZ99Z.p_ITZ09D
            If Not .OpenReader(.p_oleRdr, strSQLSTR) Then
                '読込に失敗をログに書き込み
                Exit Function
            End If

            While .p_oleRdr.Read
                drTemp = dsTemp.Tables(0).NewRow

                ' A missing SHS value reads back as Date.MinValue; outside chain mode 6 the column
                ' is then left unset.
                If Not .GetDate(.p_oleRdr, "SHS") = Date.MinValue Then
                    drTemp("RC042_SHS_DT") = .GetDate(.p_oleRdr, "SHS")
                Else
                    Select Case ITZ99Z.p_intChainMod
                        Case 6
                            drTemp("RC042_SHS_DT") = "#1980/01/01#"
                    End Select
                End If
                ' A zero date gives an empty cell; any other value is passed as text to
                ' EditDateSrash for display.
                If .p_oleRdr("NOU_DT") = 0 Then
                    drTemp("RC042_NOU_DT") = ""
                Else
                    drTemp("RC042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "NOU_DT"))
                End If
                drTemp("RC042_BUN_CD") = .GetString(.p_oleRdr, "BUN_CD")
                drTemp("RC042_SYA_CD") = .GetString(.p_oleRdr, "SYA_CD")
                drTemp("RC042_SYA_NM") = .GetString(.p_oleRdr, "SYA_NM")
                drTemp("RC042_GRP_CD") = .GetString(.p_oleRdr, "GRP_CD")
                drTemp("RC042_MSE_CD") = .GetString(.p_oleRdr, "MSE_CD")
                drTemp("RC042_TRI_CD") = .GetString(.p_oleRdr, "TRI_CD")

                drTemp("RC042_GRP_NM") = .GetString(.p_oleRdr, "GRP_NM")
                drTemp("RC042_MSE_NM") = .GetString(.p_oleRdr, "MSE_NM")
                ' Passes the column named to GetString straight into the matching RC042 field
                ' without any change.
                drTemp("RC042_GRP_NM") = .GetString(.p_oleRdr, "GRP_NM")

                ' The three vendor name parts are joined with single spaces, so missing parts
                ' still leave their separators.
                drTemp("RC042_TRI_NM") = .GetString(.p_oleRdr, "TRI_NM1") & " " _
                                            & .GetString(.p_oleRdr, "TRI_NM2") & " " _
                                            & .GetString(.p_oleRdr, "TRI_NM3")
                drTemp("RC042_DEN_NO") = .GetString(.p_oleRdr, "DEN_NO")
                drTemp("RC042_HTN_SU") = .GetDouble(.p_oleRdr, "SUM_HTN_SU")
                drTemp("RC042_SU") = .GetDouble(.p_oleRdr, "SUM_SU")
                drTemp("RC042_GEN_GAK") = .GetDouble(.p_oleRdr, "SUM_GEN_GAK")
                drTemp("RC042_BAI_GAK") = .GetDouble(.p_oleRdr, "SUM_BAI_GAK")

                ' Chain mode 6 overrides the joined vendor name with TRI_NM1 alone, puts TRI_NM3
                ' in the header filler column and puts SUM_OPT_GAK in the detail filler column.
                Select Case ITZ99Z.p_intChainMod
                    Case 6
                        drTemp("RC042_M_FIL_NUM1") = .GetDouble(.p_oleRdr, "SUM_OPT_GAK")
                        drTemp("RC042_TRI_NM") = .GetString(.p_oleRdr, "TRI_NM1")
                        drTemp("RC042_H_FIL_CHR1") = .GetString(.p_oleRdr, "TRI_NM3")
                    Case Else

                End Select

                ' Counts the rows added so an empty result can be reported as message 10 after the
                ' reader is closed.
                lngCnt = lngCnt + 1
                dsTemp.Tables(0).Rows.Add(drTemp)

            End While

            ' The shared reader on ITZ99Z.p_ITZ09D is closed and cleared so the next OpenReader
            ' starts clean.
            .p_oleRdr.Close()
            .p_oleRdr = Nothing

        End With

        '//********************************
        '//  終了処理
        '//********************************
        If lngCnt = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, vbNullString, CType(Me, System.Windows.Forms.Form).Text)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Used in chain mode 1. It follows the same steps as LPblnCreateDS, but adds DNH_DAT_KBN to
    ''' the grouping and output, so one slip number with two DAT_KBN values gives two rows.
    ''' </summary>
    Public Function LPblnCreateDS_V2() As Boolean

        '//**********************
        '//  変数定義
        '//**********************
        Dim strSQLSTR As String
        Dim drTemp As DataRow

        Dim lngCnt As Integer = 0

        '//**********************
        '//  SQL作成
        '//**********************
        dsTemp = Nothing
        dsTemp = New DataSet()

        Try
            'XSDファイル読込
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch exc As Exception
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, vbNullString, CType(Me, System.Windows.Forms.Form).Text)
            Call ITZ99Z.WriteLog(Me.Text, _
                                 "LPblnCreateDS", _
                                 "スキーマパス=" & strSchemaPath, _
                                 exc.Message)
            Return False
        End Try

        strSQLSTR = "SELECT " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_SHS_DT) as SHS, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_TNH_DT) as NOU_DT, " & vbCrLf
        strSQLSTR += " ITTDNH.DNH_DEN_NO as DEN_NO, " & vbCrLf
        ' DAT_KBN is selected without an aggregate, which is allowed because it is listed in the
        ' GROUP BY below.
        strSQLSTR += " ITTDNH.DNH_DAT_KBN as DAT_KBN, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_BUN_CD) as BUN_CD, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_MSE_CD) as MSE_CD, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_MSE_NM) as MSE_NM, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_GRP_CD) as GRP_CD, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_GRP_NM) as GRP_NM, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_SYA_CD) as SYA_CD, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_SYA_NM) as SYA_NM, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_TRI_CD) as TRI_CD, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_TRI_NM1) as TRI_NM1, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_TRI_NM2) as TRI_NM2, " & vbCrLf
        strSQLSTR += " MAX(ITTDNH.DNH_TRI_NM3) as TRI_NM3, " & vbCrLf
        strSQLSTR += " SUM(DNM_SU) as SUM_SU, " & vbCrLf
        strSQLSTR += " SUM(DNM_HTN_SU) as SUM_HTN_SU, " & vbCrLf
        strSQLSTR += " SUM(DNM_GEN_GAK) as SUM_GEN_GAK, " & vbCrLf
        strSQLSTR += " SUM(DNM_BAI_GAK) as SUM_BAI_GAK " & vbCrLf
        strSQLSTR += " FROM ITTDNH LEFT JOIN ITTDNM ON" & vbCrLf
        strSQLSTR += " (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQLSTR += " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQLSTR += " AND (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD)" & vbCrLf
        strSQLSTR += " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO)  " & vbCrLf
        strSQLSTR += " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQLSTR += " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        strSQLSTR += " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboSyoriDate.Text), "yyyyMMdd") & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQLSTR += " GROUP BY ITTDNH.DNH_DEN_NO,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_TRI_CD,DNH_SYA_CD,DNH_DAT_KBN" & vbCrLf
        ' Rows are ordered by DAT_KBN first, so all rows of one kind come before the next kind,
        ' each sorted by slip number.
        strSQLSTR += " ORDER BY DNH_DAT_KBN,ITTDNH.DNH_DEN_NO"

        '//**********************
        '//  SQL発行
        '//**********************
        With ITZ99Z.p_ITZ09D
            If Not .OpenReader(.p_oleRdr, strSQLSTR) Then
                '読込に失敗をログに書き込み
                Exit Function
            End If

            While .p_oleRdr.Read
                drTemp = dsTemp.Tables(0).NewRow

                ' With no SHS value the column is left unset in every chain mode here; no fixed
                ' value is written as in LPblnCreateDS.
                If Not .GetDate(.p_oleRdr, "SHS") = Date.MinValue Then
                    drTemp("RC042_SHS_DT") = .GetDate(.p_oleRdr, "SHS")
                End If

                If .p_oleRdr("NOU_DT") = 0 Then
                    drTemp("RC042_NOU_DT") = ""
                Else
                    drTemp("RC042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "NOU_DT"))
                End If

                drTemp("RC042_BUN_CD") = .GetString(.p_oleRdr, "BUN_CD")
                drTemp("RC042_SYA_CD") = .GetString(.p_oleRdr, "SYA_CD")
                ' The chain name comes from ITZ99Z, not from the query, so every row shows the
                ' current chain's name.
                drTemp("RC042_SYA_NM") = ITZ99Z.p_strChainNM
                drTemp("RC042_GRP_CD") = .GetString(.p_oleRdr, "GRP_CD")
                drTemp("RC042_MSE_CD") = .GetString(.p_oleRdr, "MSE_CD")
                drTemp("RC042_TRI_CD") = .GetString(.p_oleRdr, "TRI_CD")

                drTemp("RC042_GRP_NM") = .GetString(.p_oleRdr, "GRP_NM")
                drTemp("RC042_MSE_NM") = .GetString(.p_oleRdr, "MSE_NM")
                drTemp("RC042_GRP_NM") = .GetString(.p_oleRdr, "GRP_NM")

                ' Only the first vendor name part is shown; the third part goes to RC042_TRI_NM2
                ' and the second part is not used.
                drTemp("RC042_TRI_NM") = .GetString(.p_oleRdr, "TRI_NM1")
                drTemp("RC042_DEN_NO") = .GetString(.p_oleRdr, "DEN_NO")
                drTemp("RC042_HTN_SU") = .GetDouble(.p_oleRdr, "SUM_HTN_SU")
                drTemp("RC042_SU") = .GetDouble(.p_oleRdr, "SUM_SU")
                drTemp("RC042_GEN_GAK") = .GetDouble(.p_oleRdr, "SUM_GEN_GAK")
                drTemp("RC042_BAI_GAK") = .GetDouble(.p_oleRdr, "SUM_BAI_GAK")

                drTemp("RC042_DAT_KBN") = .GetString(.p_oleRdr, "DAT_KBN")
                drTemp("RC042_TRI_NM2") = .GetString(.p_oleRdr, "TRI_NM3")

                lngCnt = lngCnt + 1
                dsTemp.Tables(0).Rows.Add(drTemp)

            End While

            .p_oleRdr.Close()
            .p_oleRdr = Nothing

        End With

        '//********************************
        '//  終了処理
        '//********************************
        If lngCnt = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, vbNullString, CType(Me, System.Windows.Forms.Form).Text)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Only blank or whitespace text is rejected; the error state is cleared first so an earlier
    ''' error marker does not stay on the combo.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean

        Dim colMsg As New Collection               '//Collectionクラス生成

        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        If Trim(Me.cboSyoriDate.Text) = String.Empty Then
            ' The error message is stored in the control's Tag, taken from the label text, and is
            ' passed to SetCtlError through the collection.
            Me.cboSyoriDate.Tag = Me.lblSyoriDate.Text & "を指定して下さい"
            colMsg.Add(cboSyoriDate)
        End If

        ' Called even when the collection is empty, and then no control is marked.
        Call ITZ99Z.p_ITZ09C.SetCtlError(colMsg)

        If colMsg.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Loads the distinct dates that have shipping data for the current chain and vendor into
    ''' cboSyoriDate as yyyy/MM/dd text; these are the values the query builders later parse with
    ''' CDate.
    ''' </summary>
    Private Sub LPblnSetcboDate()

        '処理年月の設定

        Dim Citems() As Object          '//アイテムの中身
        ' The string starts as Nothing; VB string concatenation treats Nothing as empty, so the
        ' first += simply starts the text.
        Dim cstrSQL As String

        ' Mid cuts the yyyyMMdd value into year, month and day, and & joins them with slashes
        ' inside the SQL.
        cstrSQL += " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" + vbCrLf
        cstrSQL += " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" + vbCrLf
        cstrSQL += " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " + vbCrLf
        cstrSQL += " FROM ITTDNH " + vbCrLf
        cstrSQL += " WHERE ITTDNH.DNH_SYA_CD = '" + Replace(ITZ99Z.p_strChainCD, "'", "''") + "'" + vbCrLf
        cstrSQL += " AND ITTDNH.DNH_TRI_CD = '" + Replace(ITZ99Z.p_strVenderCD, "'", "''") + "'" + vbCrLf
        cstrSQL += " AND ITTDNH.DNH_SHK_DT IS NOT NULL " + vbCrLf
        cstrSQL += " AND ITTDNH.DNH_DEL_F = 0 " + vbCrLf
        cstrSQL += " AND ITTDNH.DNH_TNH_DT IS NOT NULL " + vbCrLf
        ' Null and zero dates are excluded, so the combo never offers a value that the NOU_DT zero
        ' check would blank out.
        cstrSQL += " AND ITTDNH.DNH_TNH_DT <> 0 " + vbCrLf

        ' GetCboString runs the query and fills Citems, whose length decides below whether the
        ' combo is replaced.
        Call ITZ99Z.p_ITZ09G.GetCboString(Citems, 0, cstrSQL, True)
        '//**********************
        '//コンボボックスに設定
        '//**********************
        If Citems.GetLength(0) = 0 Then
            ' With no rows the existing combo items are kept rather than cleared.
            Exit Sub
        Else
            '//**********************************
            '//  データが取得できた時の処理
            '//**********************************
            cboSyoriDate.Items.Clear()

            ' A copy of the array is added, so later changes to Citems do not reach the combo.
            cboSyoriDate.Items.AddRange(Citems.Clone)

        End If
    End Sub

    ''' <summary>
    ''' Stamps DNH_SHH_DT on every header matching the report's filters that has no stamp yet, so a
    ''' reprint keeps the first time. It returns the result of Execute.
    ''' </summary>
    Private Function LPblnUpdDNH() As Boolean

        ' When the four-digit year format gives fewer than four characters, the yyMMdd text is
        ' passed with the configuration table to GetSeireki, characters 3 to 8 of the result go to
        ' EditDateSrash, and the time is appended.
        If Format(Date.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), _
                                         ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        Dim strSQLSTR As String
        strSQLSTR = "UPDATE ITTDNH SET "
        ' The timestamp is written as a quoted string in yyyy/MM/dd HH:mm:ss form.
        strSQLSTR += " DNH_SHH_DT = '" & strNow & "'"
        strSQLSTR += " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_SHH_DT IS NULL " & vbCrLf
        ' The same chain, vendor, date, SHK_DT and delete-flag filters as the report queries, so
        ' the update covers the headers that fed the printed rows and is not limited to single
        ' slips.
        strSQLSTR += " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboSyoriDate.Text), "yyyyMMdd") & vbCrLf
        strSQLSTR += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        If ITZ99Z.p_ITZ09D.Execute(strSQLSTR) Then
            Return True
        End If

        Return False

    End Function

#End Region

#End Region

#End Region

End Class
