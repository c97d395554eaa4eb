' Drives a Windows Forms screen that prints a report of delivery-slip headers and their lines for
' the session's chain and vendor codes, filtered by a delivery date and an optional store code
' range. On load, the delivery-date combo is filled from ITTDNH, and choosing a date fills both
' store combos. Toolbar buttons 2 and 3 validate the input, look up the report and schema paths in
' the system configuration, build dsTemp from a header/line join, and pass it to ClsITZ014 to
' print or to open a dialog. After ClsITZ014 reports a print, the same headers get DNH_SHH_DT
' stamped with the current time. ITZ99Z supplies the session codes, configuration, database
' access, messages and operation history throughout.
Imports ITZP
Imports ITBP

Public Class ClsPRISATRO043
    Private ITZ99Z As ClsITZ99Z
    Private PRISATRO099 As ClsPRISATRO099

    Private strReportPath As String
    ''' <summary>
    ''' Key looked up in the system configuration's REPORT section to find both the report layout
    ''' file and its schema file; the same ID is also passed to ClsITZ014.PrepareReport.
    ''' </summary>
    Private strReportID As String = "RPTITC042"

    ''' <summary>
    ''' Rebuilt from scratch by each LPblnCreateDS call: the schema fixes the columns of its first
    ''' table, and the query rows are appended to Tables(0) before the set goes to the report.
    ''' </summary>
    Public dsTemp As New DataSet
    Public drTemp As DataRow
    Private strSchemaPath As String

    ''' <summary>
    ''' Timestamp text written into DNH_SHH_DT by LPblnUpdDNH, set again just before each update.
    ''' </summary>
    Private strNow As String
    ''' <summary>
    ''' Relative to the folder above the executable's bin directory; checkCenterCorrespond only
    ''' tests whether this file exists, and its presence changes how RC042_URI_KBN is filled.
    ''' </summary>
    Private Const strCheckCenter As String = "\conf\CenterCorrespond.xml"

    ''' <summary>
    ''' Used when the form is opened without a caller's session objects, so it builds its own ITZ99Z
    ''' and PRISATRO099.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        Dim blnFlg As Boolean

        ' blnFlg is passed with its Boolean default of False.
        ITZ99Z = New ClsITZ99Z(blnFlg)
        PRISATRO099 = New ClsPRISATRO099()
    End Sub
    ''' <summary>
    ''' Shares the caller's ITZ99Z and PRISATRO099, so session codes and configuration come from the
    ''' opener.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099, ByVal paraMODE As Integer)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099
    End Sub

#Region "イベントプロシージャ"
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　フォームロード時の処理
    '引数 : 
    '       
    '       
    '戻値 :
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' When the PRISATRO06 configuration cannot be loaded, the form and labels keep their designer
        ' settings.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITCP", "PRISATRO06") = True Then
            With ITZ99Z.p_ITZ09E
                '対象フォーム名のセット
                .SetFrmProp("ClsPRISATRO043", Me, .p_dsFuncConf.Tables("PRISATRO06"))

                ' These three labels take their text from PRISATRO06, and LPblnDataCheck builds
                ' its error messages from the same label texts, so those messages follow this
                ' configuration.
                .SetCtlProp(Me.Name, Me.lblSyoriDate, .p_dsFuncConf.Tables("PRISATRO06"))
                .SetCtlProp(Me.Name, Me.lbl_startDT, .p_dsFuncConf.Tables("PRISATRO06"))
                .SetCtlProp(Me.Name, Me.lbl_endDT, .p_dsFuncConf.Tables("PRISATRO06"))
            End With
        End If
        ' Hiding the toolbar buttons comes before filling the date combo; LP_SetDisplayStatus is
        ' applied again at the end of every toolbar action, so Home and Save stay hidden.
        Call LP_SetDisplayStatus()
        Call LP_InitForm()
        Me.Refresh()

        '   操作履歴の保存
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD,
                                       ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM,
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　フォームクローズ時の処理
    '引数 : 
    '       
    '       
    '戻値 :
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'スクリーン情報の開放と解放
        Call ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO06")
        '   操作履歴の保存
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD,
                                       ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM,
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub
#End Region

#Region "ファンクションプロシージャ"
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　フォーム起動時の表示状態制御
    '引数 : 
    '       
    '       
    '戻値 :　
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub LP_SetDisplayStatus()
        ' Tooltips are blanked as well as the buttons hidden; this same state is reapplied at the
        ' end of ctlToolBar_ButtonClick.
        Me.tbbHome.Visible = False
        Me.tbbHome.ToolTipText = ""
        Me.tbbSave.Visible = False
        Me.tbbSave.ToolTipText = ""
    End Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　フォーム起動時の変数制御
    '引数 : 
    '
    '
    '戻値 :　
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub LP_InitForm()
        ' Only the delivery-date combo is filled here; the store combos stay empty until a date is
        ' selected and cbo_SyoriDateCheckedChanged runs.
        Call LPblnSetcboDate()
    End Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　ファンクションボタン制御
    '引数 : sender　：　呼び出し元コントロール(ユーザーコントロール)
    '       ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs　：　イベント
    '戻値 :　
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        ' Holds the ClsITZ014 report form, declared Object and cast at each use; it is disposed
        ' inside the print branch and, if still set, again after the Select.
        Dim vntFormObj As Object
        Dim drResult() As DataRow
        Dim strReportSetting As String = ""
        ' Both toolbars are routed here; the sender's control name tells the exit toolbar apart
        ' from the main one.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit" '終了ボタン押下
                Me.Close()
                ' Exit Sub skips the re-enable and LP_SetDisplayStatus at the end, since the form
                ' is closing.
                Exit Sub
            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    ' Index 2 prints straight away and index 3 opens ClsITZ014's dialog first; any
                    ' other button of ctlToolBar falls through to the re-enable at the end.
                    Case 2, 3

                        If LPblnDataCheck() = True Then

                            '帳票パス取得
                            strReportPath = String.Empty
                            ' drResult is reused for both lookups; a failed lookup or a DBNull
                            ' VALUE leaves the path empty, and that empty path is what triggers
                            ' the messages below. Each setting is joined onto the matching base
                            ' folder held by ITZ99Z.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drResult) = True Then
                                If IsDBNull(drResult(0)("VALUE")) = False Then
                                    strReportSetting = CType(drResult(0)("VALUE"), String)
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strReportSetting)
                                End If
                            End If
                            strSchemaPath = String.Empty
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drResult) = True Then
                                If IsDBNull(drResult(0)("VALUE")) = False Then
                                    strReportSetting = CType(drResult(0)("VALUE"), String)
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strReportSetting)
                                End If
                            End If
                            ' Checks run in this order: a missing report path gives message 3, a
                            ' missing schema gives message 4, and only then is the data built;
                            ' LPblnCreateDS shows its own message when it fails.
                            If strReportPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(3, Nothing, Me.Text)
                            ElseIf strSchemaPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                            ElseIf LPblnCreateDS() = True Then
                                ' Disabling the form blocks further clicks while the report runs;
                                ' the statement after End Select re-enables it on every path that
                                ' reaches the end of the handler.
                                Me.Enabled = False
                                vntFormObj = New ClsITZ014(ITZ99Z)
                                If CType(vntFormObj, ClsITZ014).PrepareReport(strReportPath, strReportID, dsTemp) = False Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(3, Nothing, Me.Text)
                                Else
                                    ' Button 3 shows ClsITZ014 as a dialog so print settings can
                                    ' be chosen there; button 2 calls PrintReport with no dialog.
                                    If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                        '"前隣ページ委、印刷開始頁、終了頁、部数、印刷する/しないのボタンを押してもらう
                                        CType(vntFormObj, ClsITZ014).ShowDialog()
                                        ' The stamp runs only when ITZ99Z.p_ITZ014_IsPrinted is
                                        ' True after the dialog closes; AndAlso keeps LPblnUpdDNH
                                        ' from running otherwise.
                                        If ITZ99Z.p_ITZ014_IsPrinted AndAlso LPblnUpdDNH() = False Then ITZ99Z.p_ITZ09C.ShowMsgBox(91, "出荷報告発行日時の更新に失敗しました。", Me.Text)
                                    Else
                                        '左のメニューボタンのように前隣値や印刷条件の設定を行なわないで印刷だけする時
                                        CType(vntFormObj, ClsITZ014).PrintReport()
                                        If ITZ99Z.p_ITZ014_IsPrinted AndAlso LPblnUpdDNH() = False Then ITZ99Z.p_ITZ09C.ShowMsgBox(91, "出荷報告発行日時の更新に失敗しました。", Me.Text)
                                    End If
                                    ' Disposing and clearing the reference here keeps the later
                                    ' Dispose from running a second time; after a failed
                                    ' PrepareReport the reference stays set, and that later
                                    ' Dispose handles it.
                                    CType(vntFormObj, ClsITZ014).Dispose()
                                    vntFormObj = Nothing
                                End If
                            End If
                        End If
                End Select
            Case Else
                Exit Sub
        End Select
        Me.Enabled = True
        If IsNothing(vntFormObj) = False Then CType(vntFormObj, ClsITZ014).Dispose()

        Call LP_SetDisplayStatus()
    End Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　データセットの作成
    '引数 : なし
    '戻値 :　True:OK False:NG
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function LPblnCreateDS() As Boolean
        ' This local drTemp shadows the public field of the same name; each row is built in it and
        ' then added to dsTemp.Tables(0).
        Dim drTemp As DataRow
        ' Counts the rows read; zero means nothing matched, and the method then reports failure.
        Dim iMax As Integer = 0
        Dim strSql As String

        'データセット定義体の生成用 
        dsTemp = Nothing
        ' A fresh DataSet on each call, so rows from an earlier print never carry over into the
        ' next report.
        dsTemp = New DataSet

        'データセット定義体の取得
        Try
            ' The schema file supplies the table and its RC042_ columns that the loop below fills,
            ' so a read failure returns False at once with message 4 and a log entry naming the
            ' path.
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
            Call ITZ99Z.WriteLog(New String() {Me.Text, "LPblnCreateDS", "スキーマパス=" & strSchemaPath, ex.Message})
            Return False
        End Try
        ' Header rows come from ITTDNH and lines from ITTDNM; the LEFT JOIN on six key columns
        ' keeps a header that has no matching lines as one row whose line columns are null. The
        ' filler columns of the two tables are told apart by H_ and M_ prefixes.
        strSql = "SELECT " & vbCrLf
        strSql &= " ITTDNH.DNH_SHS_DT as SHS, " & vbCrLf
        strSql &= " ITTDNH.DNH_TNH_DT as NOU_DT, " & vbCrLf
        strSql &= " ITTDNH.DNH_DEN_NO as DEN_NO, " & vbCrLf
        strSql &= " ITTDNH.DNH_BUN_CD as BUN_CD, " & vbCrLf
        strSql &= " ITTDNH.DNH_MSE_CD as MSE_CD, " & vbCrLf
        strSql &= " ITTDNH.DNH_MSE_NM as MSE_NM, " & vbCrLf
        strSql &= " ITTDNH.DNH_GRP_CD as GRP_CD, " & vbCrLf
        strSql &= " ITTDNH.DNH_GRP_NM as GRP_NM, " & vbCrLf
        strSql &= " ITTDNH.DNH_SYA_CD as SYA_CD, " & vbCrLf
        strSql &= " ITTDNH.DNH_SYA_NM as SYA_NM, " & vbCrLf
        strSql &= " ITTDNH.DNH_TRI_CD as TRI_CD, " & vbCrLf
        strSql &= " ITTDNH.DNH_TRI_NM1 as TRI_NM1, " & vbCrLf
        strSql &= " ITTDNH.DNH_TRI_NM2 as TRI_NM2, " & vbCrLf
        strSql &= " ITTDNH.DNH_TRI_NM3 as TRI_NM3, " & vbCrLf
        strSql &= " ITTDNH.DNH_DAT_KBN as DAT_KBN, " & vbCrLf
        strSql &= " ITTDNH.DNH_BIN as BIN, " & vbCrLf
        strSql &= " ITTDNH.DNH_DEN_KBN as DEN_KBN, " & vbCrLf
        strSql &= " ITTDNH.DNH_URI_KBN as URI_KBN, " & vbCrLf
        strSql &= " ITTDNH.DNH_FIL_CHR1 as H_FIL_CHR1, " & vbCrLf
        strSql &= " ITTDNH.DNH_FIL_CHR2 as H_FIL_CHR2, " & vbCrLf
        strSql &= " ITTDNH.DNH_FIL_CHR3 as H_FIL_CHR3, " & vbCrLf
        strSql &= " ITTDNH.DNH_FIL_CHR4 as H_FIL_CHR4, " & vbCrLf
        strSql &= " ITTDNH.DNH_FIL_CHR5 as H_FIL_CHR5, " & vbCrLf
        strSql &= " ITTDNH.DNH_FIL_NUM1 as H_FIL_NUM1, " & vbCrLf
        strSql &= " ITTDNH.DNH_FIL_NUM2 as H_FIL_NUM2, " & vbCrLf
        strSql &= " ITTDNH.DNH_FIL_NUM3 as H_FIL_NUM3, " & vbCrLf
        strSql &= " ITTDNH.DNH_FIL_NUM4 as H_FIL_NUM4, " & vbCrLf
        strSql &= " ITTDNH.DNH_FIL_NUM5 as H_FIL_NUM5, " & vbCrLf
        strSql &= " ITTDNM.DNM_GYO_NO as GYO_NO, " & vbCrLf
        strSql &= " ITTDNM.DNM_JAN_CD as JAN_CD, " & vbCrLf
        strSql &= " ITTDNM.DNM_SHO_CD as SHO_CD, " & vbCrLf
        strSql &= " ITTDNM.DNM_HSH_CD as HSH_CD, " & vbCrLf
        strSql &= " ITTDNM.DNM_SHO_NM as SHO_NM, " & vbCrLf
        strSql &= " ITTDNM.DNM_SHO_KKK as SHO_KKK, " & vbCrLf
        strSql &= " ITTDNM.DNM_SHO_IRO as SHO_IRO, " & vbCrLf
        strSql &= " ITTDNM.DNM_SHO_SIZ as SIZ, " & vbCrLf
        strSql &= " ITTDNM.DNM_IRISU as IRISU, " & vbCrLf
        strSql &= " ITTDNM.DNM_HTN_SU as HTN_SU, " & vbCrLf
        strSql &= " ITTDNM.DNM_TANI as TANI, " & vbCrLf
        strSql &= " ITTDNM.DNM_SU as HAT_SU, " & vbCrLf
        strSql &= " ITTDNM.DNM_TEI_SU as TEI_SU, " & vbCrLf
        strSql &= " ITTDNM.DNM_KPN_RYU as KPN_RYU, " & vbCrLf
        strSql &= " ITTDNM.DNM_FIL_CHR1 as M_FIL_CHR1, " & vbCrLf
        strSql &= " ITTDNM.DNM_FIL_CHR2 as M_FIL_CHR2, " & vbCrLf
        strSql &= " ITTDNM.DNM_FIL_CHR3 as M_FIL_CHR3, " & vbCrLf
        strSql &= " ITTDNM.DNM_FIL_CHR4 as M_FIL_CHR4, " & vbCrLf
        strSql &= " ITTDNM.DNM_FIL_CHR5 as M_FIL_CHR5, " & vbCrLf
        strSql &= " ITTDNM.DNM_FIL_NUM1 as M_FIL_NUM1, " & vbCrLf
        strSql &= " ITTDNM.DNM_FIL_NUM2 as M_FIL_NUM2, " & vbCrLf
        strSql &= " ITTDNM.DNM_FIL_NUM3 as M_FIL_NUM3, " & vbCrLf
        strSql &= " ITTDNM.DNM_FIL_NUM4 as M_FIL_NUM4, " & vbCrLf
        strSql &= " ITTDNM.DNM_FIL_NUM5 as M_FIL_NUM5 " & vbCrLf
        strSql &= " FROM ITTDNH LEFT JOIN ITTDNM ON" & vbCrLf
        strSql &= " (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSql &= " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSql &= " AND (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD)" & vbCrLf
        strSql &= " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO)  " & vbCrLf
        strSql &= " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSql &= " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        ' Session codes are embedded as quoted literals after LPstrEscSql doubles any quote; the
        ' delivery date is turned from the combo text into an unquoted yyyyMMdd number, so
        ' cboSyoriDate.Text must be text that CDate can parse.
        strSql &= " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrEscSql(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSql &= " AND ITTDNH.DNH_TRI_CD = '" & LPstrEscSql(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSql &= " AND ITTDNH.DNH_TNH_DT = " & CType(Format(CDate(cboSyoriDate.Text), "yyyyMMdd"), String) & vbCrLf


        ' Store code bounds are optional and trimmed: two give a closed range, one gives a
        ' one-sided bound, and none adds no filter. For example, a start of 0010 with an empty end
        ' adds only DNH_MSE_CD >= '0010'.
        If Trim(cbo_startDT.Text) <> String.Empty And Trim(cbo_endDT.Text) <> String.Empty Then
            strSql &= " AND ITTDNH.DNH_MSE_CD >= '" & LPstrEscSql(Trim(cbo_startDT.Text)) & "' AND ITTDNH.DNH_MSE_CD <= '" & LPstrEscSql(Trim(cbo_endDT.Text)) & "'" & vbCrLf
        ElseIf Trim(cbo_startDT.Text) = String.Empty And Trim(cbo_endDT.Text) <> String.Empty Then
            strSql &= " AND ITTDNH.DNH_MSE_CD <= '" & LPstrEscSql(Trim(cbo_endDT.Text)) & "'" & vbCrLf
        ElseIf Trim(cbo_startDT.Text) <> String.Empty And Trim(cbo_endDT.Text) = String.Empty Then
            strSql &= " AND ITTDNH.DNH_MSE_CD >= '" & LPstrEscSql(Trim(cbo_startDT.Text)) & "'" & vbCrLf
        End If
        ' The same eligibility filters (SHK and SHS dates present, DEL_F = 0) also appear in the
        ' combo queries and in LPblnUpdDNH, so the combos offer only dates and stores that can
        ' print, and the update matches the printed headers.
        strSql &= " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSql &= " AND ITTDNH.DNH_SHS_DT IS NOT NULL " & vbCrLf
        strSql &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' The ORDER BY fixes the row order the report receives; DNM_GYO_NO comes last, so each
        ' slip's lines stay in line-number order.
        strSql &= " ORDER BY ITTDNH.DNH_TRI_CD,ITTDNH.DNH_BUN_CD,ITTDNH.DNH_BIN,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_URI_KBN,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_FIL_CHR1,ITTDNH.DNH_DEN_KBN,ITTDNH.DNH_FIL_CHR4,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO "
        With ITZ99Z.p_ITZ09D
            '検索ＳＱＬ発行
            If .OpenReader(.p_oleRdr, strSql) = False Then
                Exit Function
            End If
            'データ格納
            While (.p_oleRdr.Read = True)
                drTemp = dsTemp.Tables(0).NewRow()

                ' The SHS date is copied only when GetDate returns something other than the
                ' default midnight value; otherwise RC042_SHS_DT keeps the column's default.
                If .GetDate(.p_oleRdr, "SHS") <> #12:00:00 AM# Then
                    drTemp.Item("RC042_SHS_DT") = .GetDate(.p_oleRdr, "SHS")
                End If
                ' NOU_DT holds the yyyyMMdd date as a number; 0 becomes an empty string, and any
                ' other value is passed to EditDateSrash as text.
                If .p_oleRdr("NOU_DT") = 0 Then
                    drTemp.Item("RC042_NOU_DT") = ""
                Else
                    drTemp.Item("RC042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "NOU_DT"))
                End If

                drTemp.Item("RC042_DEN_NO") = .GetString(.p_oleRdr, "DEN_NO")
                drTemp.Item("RC042_BUN_CD") = .GetString(.p_oleRdr, "BUN_CD")
                drTemp.Item("RC042_MSE_CD") = .GetString(.p_oleRdr, "MSE_CD")
                drTemp.Item("RC042_MSE_NM") = .GetString(.p_oleRdr, "MSE_NM")
                drTemp.Item("RC042_GRP_CD") = .GetString(.p_oleRdr, "GRP_CD")
                drTemp.Item("RC042_GRP_NM") = .GetString(.p_oleRdr, "GRP_NM")
                drTemp.Item("RC042_SYA_CD") = .GetString(.p_oleRdr, "SYA_CD")
                drTemp.Item("RC042_SYA_NM") = .GetString(.p_oleRdr, "SYA_NM")
                drTemp.Item("RC042_TRI_CD") = .GetString(.p_oleRdr, "TRI_CD")
                ' The three name parts are joined with single spaces, so empty parts still leave
                ' their separators; for example, parts A, B and an empty third give "A B ".
                drTemp.Item("RC042_TRI_NM") = .GetString(.p_oleRdr, "TRI_NM1") & " " & .GetString(.p_oleRdr, "TRI_NM2") & " " & .GetString(.p_oleRdr, "TRI_NM3")
                drTemp.Item("RC042_DAT_KBN") = .GetString(.p_oleRdr, "DAT_KBN")
                ' An empty BIN is written as "@" rather than left blank.
                If .GetString(.p_oleRdr, "BIN") Is DBNull.Value Or .GetString(.p_oleRdr, "BIN") = String.Empty Then
                    drTemp.Item("RC042_BIN") = "@"
                Else
                    drTemp.Item("RC042_BIN") = .GetString(.p_oleRdr, "BIN")
                End If
                drTemp.Item("RC042_DEN_KBN") = .GetString(.p_oleRdr, "DEN_KBN")
                ' checkCenterCorrespond is evaluated for each row: when the configuration file
                ' exists, URI_KBN is copied with "@" for an empty value, and when it does not,
                ' every row gets "#".
                If checkCenterCorrespond() Then
                    If .GetString(.p_oleRdr, "URI_KBN") Is DBNull.Value Or .GetString(.p_oleRdr, "URI_KBN") = String.Empty Then
                        drTemp.Item("RC042_URI_KBN") = "@"
                    Else
                        drTemp.Item("RC042_URI_KBN") = .GetString(.p_oleRdr, "URI_KBN")
                    End If
                Else
                    drTemp.Item("RC042_URI_KBN") = "#"
                End If
                drTemp.Item("RC042_H_FIL_CHR1") = .GetString(.p_oleRdr, "H_FIL_CHR1")
                drTemp.Item("RC042_H_FIL_CHR2") = .GetString(.p_oleRdr, "H_FIL_CHR2")
                drTemp.Item("RC042_H_FIL_CHR3") = .GetString(.p_oleRdr, "H_FIL_CHR3")
                drTemp.Item("RC042_H_FIL_CHR4") = .GetString(.p_oleRdr, "H_FIL_CHR4")
                drTemp.Item("RC042_H_FIL_CHR5") = .GetString(.p_oleRdr, "H_FIL_CHR5")
                drTemp.Item("RC042_H_FIL_NUM1") = .GetDouble(.p_oleRdr, "H_FIL_NUM1")
                drTemp.Item("RC042_H_FIL_NUM2") = .GetDouble(.p_oleRdr, "H_FIL_NUM2")
                drTemp.Item("RC042_H_FIL_NUM3") = .GetDouble(.p_oleRdr, "H_FIL_NUM3")
                drTemp.Item("RC042_H_FIL_NUM4") = .GetDouble(.p_oleRdr, "H_FIL_NUM4")
                drTemp.Item("RC042_H_FIL_NUM5") = .GetDouble(.p_oleRdr, "H_FIL_NUM5")
                drTemp.Item("RC042_GYO_NO") = .GetString(.p_oleRdr, "GYO_NO")
                drTemp.Item("RC042_JAN_CD") = .GetString(.p_oleRdr, "JAN_CD")
                drTemp.Item("RC042_SHO_CD") = .GetString(.p_oleRdr, "SHO_CD")
                drTemp.Item("RC042_HSH_CD") = .GetString(.p_oleRdr, "HSH_CD")
                drTemp.Item("RC042_SHO_NM") = .GetString(.p_oleRdr, "SHO_NM")
                drTemp.Item("RC042_SHO_KKK") = .GetString(.p_oleRdr, "SHO_KKK")
                drTemp.Item("RC042_SHO_IRO") = .GetString(.p_oleRdr, "SHO_IRO")
                drTemp.Item("RC042_SHO_SIZ") = .GetString(.p_oleRdr, "SIZ")
                drTemp.Item("RC042_IRISU") = .GetDouble(.p_oleRdr, "IRISU")
                drTemp.Item("RC042_HTN_SU") = .GetDouble(.p_oleRdr, "HTN_SU")
                drTemp.Item("RC042_TANI") = .GetString(.p_oleRdr, "TANI")
                drTemp.Item("RC042_SU") = .GetDouble(.p_oleRdr, "HAT_SU")
                drTemp.Item("RC042_TEI_SU") = .GetDouble(.p_oleRdr, "TEI_SU")
                drTemp.Item("RC042_KPN_RYU") = .GetString(.p_oleRdr, "KPN_RYU")
                drTemp.Item("RC042_M_FIL_CHR1") = .GetString(.p_oleRdr, "M_FIL_CHR1")
                drTemp.Item("RC042_M_FIL_CHR2") = .GetString(.p_oleRdr, "M_FIL_CHR2")
                drTemp.Item("RC042_M_FIL_CHR3") = .GetString(.p_oleRdr, "M_FIL_CHR3")
                drTemp.Item("RC042_M_FIL_CHR4") = .GetString(.p_oleRdr, "M_FIL_CHR4")
                drTemp.Item("RC042_M_FIL_CHR5") = .GetString(.p_oleRdr, "M_FIL_CHR5")
                drTemp.Item("RC042_M_FIL_NUM1") = .GetDouble(.p_oleRdr, "M_FIL_NUM1")
                drTemp.Item("RC042_M_FIL_NUM2") = .GetDouble(.p_oleRdr, "M_FIL_NUM2")
                drTemp.Item("RC042_M_FIL_NUM3") = .GetDouble(.p_oleRdr, "M_FIL_NUM3")
                drTemp.Item("RC042_M_FIL_NUM4") = .GetDouble(.p_oleRdr, "M_FIL_NUM4")
                drTemp.Item("RC042_M_FIL_NUM5") = .GetDouble(.p_oleRdr, "M_FIL_NUM5")
                iMax = iMax + 1
                dsTemp.Tables(0).Rows.Add(drTemp)
            End While
            .p_oleRdr.Close()
            .p_oleRdr = Nothing
            ' The reader is closed before the empty check, so it is released whether or not rows
            ' were found.
            If iMax = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)   '対象データを取得できませんでした
                Return False
            End If
            Return True
        End With
    End Function
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　入力チェックを行う
    '引数 :　なし
    '戻値 :　True:OK False:NG
    '機能説明 : 入力チェックを行う
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function LPblnDataCheck() As Boolean
        ' Controls with errors are collected here; each one's Tag is set to its message before the
        ' collection goes to SetCtlError.
        Dim strErrCtl As New Collection

        '発注日指定チェック【納品日指定　必須】
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboSyoriDate)
        ' Earlier error marks are cleared first, so a corrected field does not keep its mark;
        ' cbo_endDT is never marked, because a reversed range is reported on the start combo.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_startDT)

        ' Only emptiness is checked here, yet the text is later passed to CDate, so the date must
        ' come from the combo list or be typed in a form CDate accepts.
        If Trim(cboSyoriDate.Text) = String.Empty Then
            cboSyoriDate.Tag = lblSyoriDate.Text & "を指定して下さい"
            strErrCtl.Add(cboSyoriDate)
        End If

        '店ｺｰﾄﾞ開始終了どっちも入っていたらチェックせよ
        If Trim(cbo_startDT.Text) <> String.Empty And Trim(cbo_endDT.Text) <> String.Empty Then
            ' The store codes are compared as strings, so "100" sorts before "20".
            If cbo_startDT.Text > cbo_endDT.Text Then
                cbo_startDT.Tag = lbl_startDT.Text & "<=" & lbl_endDT.Text & "を指定して下さい"
                strErrCtl.Add(cbo_startDT)
            End If
        End If

        ' SetCtlError is called even with an empty collection; the result is True only when no
        ' control was added.
        Call ITZ99Z.p_ITZ09C.SetCtlError(strErrCtl)
        If strErrCtl.Count = 0 Then
            Return True
        End If
        Return False
    End Function
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　納品日抽出系
    '引数 : 　なし
    '戻値 :　なし
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub LPblnSetcboDate()
        Dim strSQL As String

        strSQL = ""
        ' Mid and & run inside the SQL, turning the stored yyyyMMdd value into yyyy/MM/dd text,
        ' which is the form CDate later parses back from cboSyoriDate.Text.
        strSQL &= " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strSQL &= " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strSQL &= " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
        strSQL &= " FROM ITTDNH " & vbCrLf
        strSQL &= " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrEscSql(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TRI_CD = '" & LPstrEscSql(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        ' Rows with a zero or null delivery date are left out, which matches the rule that 0 means
        ' no date when RC042_NOU_DT is filled.
        strSQL &= " AND ITTDNH.DNH_TNH_DT <> 0 " & vbCrLf
        Dim objArrData() As Object = Nothing

        ' GetCboString fills objArrData from the query; when it holds no rows, the existing combo
        ' items are left in place rather than cleared.
        Call ITZ99Z.p_ITZ09G.GetCboString(objArrData, 0, strSQL, True)
        If objArrData.GetLength(0) = 0 Then
            Exit Sub
        Else
            Me.cboSyoriDate.Items.Clear()
            Me.cboSyoriDate.Items.AddRange(CType(objArrData.Clone, Object()))
        End If
    End Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　更新処理
    '引数 : 　なし
    '戻値 :　True:OK False:NG
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function LPblnUpdDNH() As Boolean
        Dim strSQL As String

        '日付のセット
        If Format(Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Now, "HH:mm:ss")
        Else
            strNow = Format(Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' DNH_SHH_DT is written as quoted text; the UPDATE touches headers only, chosen with the
        ' same chain, vendor, date and eligibility filters as LPblnCreateDS, so the stamp lands on
        ' the slips just printed.
        strSQL = "UPDATE ITTDNH SET "
        strSQL &= " DNH_SHH_DT = '" & strNow & "'"
        strSQL &= " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrEscSql(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TRI_CD = '" & LPstrEscSql(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TNH_DT = " & CType(Format(CDate(cboSyoriDate.Text), "yyyyMMdd"), String) & vbCrLf
        strSQL &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        ' The outer test skips the range filter when both boxes are empty; the inner branches
        ' mirror the store-code filter of LPblnCreateDS.
        If cbo_startDT.Text <> String.Empty Or cbo_endDT.Text <> String.Empty Then
            If cbo_startDT.Text <> String.Empty And cbo_endDT.Text <> String.Empty Then
                strSQL &= " AND ITTDNH.DNH_MSE_CD >= '" & LPstrEscSql(Trim(cbo_startDT.Text)) & "' AND ITTDNH.DNH_MSE_CD <= '" & LPstrEscSql(Trim(cbo_endDT.Text)) & "'" & vbCrLf
            ElseIf cbo_startDT.Text = String.Empty And cbo_endDT.Text <> String.Empty Then
                strSQL &= " AND ITTDNH.DNH_MSE_CD <= '" & LPstrEscSql(Trim(cbo_endDT.Text)) & "'" & vbCrLf
            ElseIf cbo_startDT.Text <> String.Empty And cbo_endDT.Text = String.Empty Then
                strSQL &= " AND ITTDNH.DNH_MSE_CD >= '" & LPstrEscSql(Trim(cbo_startDT.Text)) & "'" & vbCrLf
            End If
        End If
        ' The result is Execute's result; the caller shows message 91 when it is False.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            Return True
        Else
            Return False
        End If
    End Function
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　納品日コンボでの、選択内容次第での再検索
    '引数 : 　なし
    '戻値 :　なし
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub cbo_SyoriDateCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSyoriDate.SelectedIndexChanged
        ' A chosen date refreshes both store combos; a blank date clears them, so no store codes
        ' from another date remain.
        If Trim(cboSyoriDate.Text) <> String.Empty Then
            Call LPblnSetcboMse()
        Else
            If cbo_startDT.Items.Count > 0 Then cbo_startDT.Items.Clear()
            If cbo_endDT.Items.Count > 0 Then cbo_endDT.Items.Clear()
        End If
    End Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　納品日コンボに選択内容に@をキーにし，サブコンボセット
    '引数 : 　なし
    '戻値 :　なし
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub LPblnSetcboMse()
        Dim strSQL As String
        '2005/09/13要望変更

        strSQL = ""
        ' Store codes are limited to eligible headers of the chosen date, so the range offered
        ' matches what LPblnCreateDS can return.
        strSQL &= " SELECT DISTINCT ITTDNH.DNH_MSE_CD as MSE_CD " & vbCrLf
        strSQL &= " FROM ITTDNH " & vbCrLf
        strSQL &= " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrEscSql(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TRI_CD = '" & LPstrEscSql(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TNH_DT = " & CType(Format(CDate(cboSyoriDate.Text), "yyyyMMdd"), String) & vbCrLf
        strSQL &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        Dim objArrData() As Object = Nothing

        Call ITZ99Z.p_ITZ09G.GetCboString(objArrData, 0, strSQL, True)
        ' With no rows, the previous store lists are kept unchanged.
        If objArrData.GetLength(0) = 0 Then
            Exit Sub
        Else
            cbo_startDT.Items.Clear()
            cbo_endDT.Items.Clear()
            ' Both combos get the same list, each from its own cloned array.
            cbo_startDT.Items.AddRange(CType(objArrData.Clone, Object()))
            cbo_endDT.Items.AddRange(CType(objArrData.Clone, Object()))
        End If

    End Sub

    Private Function checkCenterCorrespond() As Boolean
        Dim strSourceBase As String
        Try
            ' The folder that contains the assembly; the text before its last "bin" is taken as
            ' the application root.
            strSourceBase = IO.Directory.GetParent(Reflection.Assembly.GetCallingAssembly.Location).FullName
            ' A path with no "bin", or with "bin" at index 0, skips the file test and returns
            ' False.
            If strSourceBase.LastIndexOf("bin") > 0 Then
                ' For C:\app\bin, LastIndexOf gives 7 and Mid(…, 1, 6) yields C:\app, dropping the
                ' separator before bin, so the file checked is C:\app\conf\CenterCorrespond.xml.
                strSourceBase = Mid(strSourceBase, 1, strSourceBase.LastIndexOf("bin") - 1)
                If System.IO.File.Exists(strSourceBase & strCheckCenter) = True Then
                    Return True
                End If
            End If
            Return False
        Catch ex As Exception
            ' Any exception is shown in a message box and then treated as if the file were absent.
            MsgBox(ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "納品センターコード追加個別対応")
            Return False
        End Try
    End Function
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '機能 :　SQL文字列値のエスケープ
    '引数 : 　strValue　：　SQLに埋め込む文字列
    '戻値 :　単一引用符を二重化した文字列
    '機能説明 :
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Function LPstrEscSql(ByVal strValue As String) As String
        ' Nothing is passed through unchanged; concatenated into the SQL, it adds nothing between
        ' the quotes.
        If strValue Is Nothing Then Return strValue
        ' Doubling quotes keeps a value such as O'Neil a single literal: it becomes O''Neil.
        Return strValue.Replace("'", "''")
    End Function

#End Region

End Class
