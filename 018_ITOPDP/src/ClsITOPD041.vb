' Runs a shipping-report print and preview screen: loading fills a date combo and a store combo
' from shipped, non-deleted headers, and the Print or Preview toolbar button then builds the
' report. On a click, the report and schema paths are looked up under strReportID, LPblnCreateDS
' fills dsTemp from a header/detail join, and the report object prints or previews it. When that
' object reports a print, LPblnUpdDNH stamps the issue time on the matching headers. strMseCD
' carries the store filter from the data build to that update, so the two must run in that order.
Imports ITZP
Imports ITOP

Public Class ClsITOPD041
    Inherits ClsITZ013

#Region "宣言部"
    ''' <summary>
    ''' Shared context used for everything outside the form: session chain and vendor codes,
    ''' configuration lookups, the database reader and executor, message boxes, history and logging.
    ''' </summary>
    Private ITZ99Z As ClsITZ99Z
    Private ITOPD099 As ClsITOPD099
    Private ITO99Z As ClsITO99Z

    ''' <summary>
    ''' Rebuilt on every Print or Preview click from the REPORT entry of the configuration.
    ''' </summary>
    Private strReportPath As String
    ''' <summary>
    ''' One key for both configuration lookups (REPORT and SCHEMA) and for PrepareReport, so the
    ''' layout and the schema it reads must be registered under this same ID.
    ''' </summary>
    Private strReportID As String = "RPTOPD002"

    ''' <summary>
    ''' 出荷報告書印刷のデータセット
    ''' </summary>
    ''' <remarks></remarks>
    Public dsTemp As New DataSet
    Public drTemp As DataRow
    ''' <summary>
    ''' Full schema file path, built in the click handler and read by LPblnCreateDS; empty means no
    ''' schema is configured.
    ''' </summary>
    Private strSchemaPath As String
    ''' <summary>
    ''' システム日付
    ''' </summary>
    Private strNow As String

    ''' <summary>
    ''' システムID
    ''' </summary>
    Private Const strSysID As String = "ITOPD"

    ''' <summary>
    ''' サブシステムID
    ''' </summary>
    ''' <remarks></remarks>
    Private Const strSysSubID As String = "ITOPD04"

    ''' <summary>
    ''' Store code chosen when the report data was built; LPblnUpdDNH reuses it so the timestamp
    ''' update has the same store filter as the printed data.
    ''' </summary>
    Private strMseCD As String
#End Region

#Region "初期処理"
    ''' <summary>
    ''' Standalone use: builds its own context (the flag passed in is False, the Boolean default)
    ''' and leaves ITO99Z as Nothing.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim blnNeedBkup As Boolean
        ITZ99Z = New ClsITZ99Z(blnNeedBkup)
        ITOPD099 = New ClsITOPD099()

    End Sub

    ''' <summary>
    ''' Shares the caller's context and ITOPD099 instances instead of creating new ones.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099, ByVal paraMODE As Integer)
        MyBase.New()
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099
    End Sub
    ''' <summary>
    ''' Same as the three-argument constructor, and also keeps the caller's ITO99Z.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099, ByVal paraMODE As Integer, ByVal paraITO99Z As ClsITO99Z)
        MyBase.New()
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099
        ITO99Z = paraITO99Z
    End Sub
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' Applies screen settings only when the configuration for this subsystem loads; the button
    ''' hiding, the combo filling and the start history entry run either way.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '画面共通設定
        '----------------------------------
        If ITZ99Z.p_ITZ09E.GetConfFile(strSysID, strSysSubID) = True Then

            With ITZ99Z.p_ITZ09E
                ' The form and both label captions take their properties from the subsystem's
                ' table in the loaded function configuration.
                .SetFrmProp(strSysSubID, Me, .p_dsFuncConf.Tables(strSysSubID))
                .SetCtlProp(Me.Name, Me.lblSyoriDate, .p_dsFuncConf.Tables(strSysSubID))
                .SetCtlProp(Me.Name, Me.lblMse, .p_dsFuncConf.Tables(strSysSubID))
            End With
        End If
        Call LP_SetDisplayStatus()

        '画面初期化
        Call LP_InitForm()

        Me.Refresh()

        ' Start entry of the operation history; OnClosed writes the matching end entry with the
        ' same arguments apart from the suffix.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                            ITZ99Z.p_strChainCD, _
                                            ITZ99Z.p_strChainNM, _
                                            ITZ99Z.p_strVenderCD, _
                                            ITZ99Z.p_strVenderNM, _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    'フォームクローズ
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        '終了処理は、OnClosedイベントで行う

    End Sub

    ''' <summary>
    ''' Releases the configuration that OnLoad loaded for this system and subsystem pair.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ITZ99Z.p_ITZ09E.DropConfData(strSysID, strSysSubID)

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                            ITZ99Z.p_strChainCD, _
                                            ITZ99Z.p_strChainNM, _
                                            ITZ99Z.p_strVenderCD, _
                                            ITZ99Z.p_strVenderNM, _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region "画面内制御処理"
    ''' <summary>
    ''' Hides the Home and Save buttons; it runs again after every toolbar click so they stay
    ''' hidden.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()
        tbbHome.Visible = False
        tbbHome.ToolTipText = ""

        tbbSave.Visible = False
        tbbSave.ToolTipText = ""
    End Sub


    ''' <summary>
    ''' The only initial step is filling the date and store combos from the database.
    ''' </summary>
    Private Sub LP_InitForm()
        LPblnSetcboDate()
    End Sub
#End Region


#Region "ButtonClick"
    ''' <summary>
    ''' One handler for two toolbars: the exit toolbar closes the form, and only the main toolbar
    ''' goes on to the button index check.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick _
                                                                                            , ctlToolBar_Exit.ButtonClick

        Dim objITZ014 As Object
        Dim drChoice() As DataRow
        Dim strChoRepPath As String = ""
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
                Exit Sub
            Case "ctlToolBar"
                '処理なし
            Case Else
                Exit Sub
        End Select

        ' Index 2 prints and index 3 previews; both build the same data first, and other indexes
        ' just fall through to the cleanup below.
        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
            Case 2, 3
                If LPblnDataCheck() = False Then
                    Exit Select
                End If

                ' Cleared first, so a failed lookup leaves it empty and the check below stops the
                ' print instead of reusing the previous click's path.
                strReportPath = String.Empty
                ' GetConfInfo fills drChoice; its VALUE holds a path relative to the context's
                ' report folder, and the two are combined.
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drChoice) = True Then
                    If IsDBNull(drChoice(0)("VALUE")) = False Then
                        strChoRepPath = CStr(drChoice(0)("VALUE"))
                        strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strChoRepPath)
                    End If
                End If

                strSchemaPath = String.Empty
                ' Same lookup pattern with the SCHEMA key, relative to the schema folder.
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drChoice) = True Then
                    If IsDBNull(drChoice(0)("VALUE")) = False Then
                        strChoRepPath = CStr(drChoice(0)("VALUE"))
                        strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strChoRepPath)
                    End If
                End If

                ' Message 3 is shown for a missing report path and message 4 for a missing schema
                ' path; either one stops the print.
                If strReportPath = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                    Exit Select
                End If

                If strSchemaPath = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                    Exit Select
                End If

                ' A false result means a schema load failure, a reader failure or no matching
                ' rows, and each of these ends the print.
                If LPblnCreateDS() = False Then
                    Exit Select
                End If

                ' The form stays disabled while the report is prepared and shown, and it is
                ' enabled again after the Select, whichever way it ends.
                Me.Enabled = False

                objITZ014 = New ClsITZ014(ITZ99Z)

                ' A failed preparation shows the same message as a missing report path.
                If CType(objITZ014, ClsITZ014).PrepareReport(strReportPath, strReportID, dsTemp) = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                    Exit Select
                End If

                '----------------------------------
                '帳票表示・印刷
                '----------------------------------
                If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then 'プレビューボタンが押された時
                    ' The preview dialog is modal; p_ITZ014_IsPrinted is checked after it closes,
                    ' so the timestamp is updated only if a print happened from the preview.
                    CType(objITZ014, ClsITZ014).ShowDialog()

                    '9/2暫定対応　出荷報告発行日時更新処理追加
                    If ITZ99Z.p_ITZ014_IsPrinted Then
                        If LPblnUpdDNH() = False Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "出荷報告発行日時の更新に失敗しました。", Me.Text)
                        End If
                    End If

                Else '印刷ボタンが押された時
                    ' A direct print takes the same flag check, so the issue time is written only
                    ' when the context reports that the print happened.
                    CType(objITZ014, ClsITZ014).PrintReport()

                    '9/2暫定対応　出荷報告発行日時更新処理追加
                    If ITZ99Z.p_ITZ014_IsPrinted Then
                        If LPblnUpdDNH() = False Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "出荷報告発行日時の更新に失敗しました。", Me.Text)
                        End If
                    End If
                End If

        End Select

        '画面項目に対する整理
        Me.Enabled = True
        ' objITZ014 is set only after every check has passed, so an early Exit Select leaves it
        ' Nothing and nothing is disposed.
        If Not IsNothing(objITZ014) Then CType(objITZ014, ClsITZ014).Dispose()
        Call LP_SetDisplayStatus()

    End Sub

#End Region

    ''' <summary>
    ''' Builds the report rows: loads the schema into a new dataset, reads the shipped headers and
    ''' their detail lines for the chosen date and store, and copies each reader row into table 0.
    ''' Returns False after a message when nothing is found, after a message and log entry when the
    ''' schema fails, and without a message here when the reader fails to open.
    ''' </summary>
    Public Function LPblnCreateDS() As Boolean

        Dim strSQL As String
        Dim drCur As DataRow
        Dim intCnt As Integer = 0

        ' A new dataset for each call, so rows from an earlier print never carry over.
        dsTemp = Nothing
        dsTemp = New DataSet()

        Try
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch exp As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            ' The log entry records the schema path together with the exception text.
            ITZ99Z.WriteLog(Me.Text, _
                        "LPblnCreateDS", _
                        "スキーマパス=" & strSchemaPath, _
                        exp.Message)
            Return False
        End Try

        ' 選択した店舗コードを取得します
        If Trim(cboMse.Text) <> "" Then
            ' Only the text before the first colon is used as the store code; for example
            ' "0123:name" gives "0123".
            strMseCD = cboMse.Text.Split(":"c)(0)
        Else
            strMseCD = String.Empty
        End If

        ' Header columns are aliased without a prefix and detail columns with M_; the loop below
        ' reads the columns by these aliases.
        strSQL = "SELECT " & vbCrLf

        '帳票ワークテーブル項目設定
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT as NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO as DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BUN_CD as BUN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_URI_KBN as URI_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD as MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM as MSE_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SYA_NM as SYA_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD as TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM1 as TRI_NM1, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM2 as TRI_NM2, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM3 as TRI_NM3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR1 as FIL_C1, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR2 as FIL_C2, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR3 as FIL_C3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR4 as FIL_C4, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR5 as FIL_C5, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM1 as FIL_N1, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM2 as FIL_N2, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM3 as FIL_N3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM4 as FIL_N4, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM5 as FIL_N5, " & vbCrLf

        strSQL = strSQL & " ITTDNM.DNM_GYO_NO as GYO_NO , " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD as SHO_CD , " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD as JAN_CD , " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM as SHO_NM , " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK as SHO_KKK , " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SU as SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_IRISU as IRISU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HTN_SU as HTN_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_TAN as GEN_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_GAK as GEN_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR1 as M_FIL_C1, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR2 as M_FIL_C2, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR3 as M_FIL_C3, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR4 as M_FIL_C4, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR5 as M_FIL_C5, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM1 as M_FIL_N1, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM2 as M_FIL_N2, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM3 as M_FIL_N3, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM4 as M_FIL_N4, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM5 as M_FIL_N5, " & vbCrLf

        ' SHS is read only for a null check, and a null value marks the row as not sent.
        strSQL = strSQL & " ITTDNH.DNH_SHS_DT as SHS " & vbCrLf

        ' With a LEFT JOIN, a header that has no detail lines still gives one row, and all its
        ' detail columns are null.
        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM ON" & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD)" & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO)  " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        '出力条件指定
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf     ' 社コード
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf      ' 取引先コード
        ' The combo text is turned into eight yyyyMMdd digits and compared as a number without
        ' quotes, to match the numeric date column.
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboSyoriDate.Text), "yyyyMMdd") & vbCrLf          '　処理日付
        strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf  '出荷確定日がNULLでない
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf  '削除フラグOFF

        '店舗コードの入力がある場合
        If strMseCD <> String.Empty Then
            ' No store condition is added when the store combo is blank, so the report then covers
            ' all stores.
            strSQL = strSQL & " AND ITTDNH.DNH_MSE_CD ='" & Replace(strMseCD, "'", "''") & "' "
        End If

        'ソート処理
        strSQL = strSQL & " ORDER BY ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_FIL_NUM1,ITTDNH.DNH_FIL_NUM4,ITTDNH.DNH_MSE_CD,"
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR4,ITTDNH.DNH_FIL_NUM3,ITTDNH.DNH_FIL_NUM4,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO "

        With ITZ99Z.p_ITZ09D

            ' When the reader fails to open, Exit Function returns the Boolean default, False.
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                Exit Function
            Else
                Do Until .p_oleRdr.Read() = False

                    drCur = dsTemp.Tables(0).NewRow

                    '出荷済か(納品書発行済か)フラグ
                    If IsDBNull(.p_oleRdr("SHS")) Then
                        ' This column is set only for unsent rows and is left at its schema
                        ' default otherwise.
                        drCur("RC042_H_FIL_CHR2") = "未送信"
                    Else
                    End If

                    '納品日付(週表記)
                    If .p_oleRdr("NOU_DT") = 0 Then
                        ' A zero date prints blank, and other values go through EditDateSrash,
                        ' which turns a numeric date into a slash-separated one.
                        drCur("RC042_NOU_DT") = ""
                    Else
                        drCur("RC042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "NOU_DT"))
                    End If

                    '納品日付(数字6桁）
                    If IsDBNull(.p_oleRdr("FIL_N1")) Then
                    Else
                        ' Null or zero leaves the column unset, so the report shows nothing rather
                        ' than 0.
                        If .GetInt(.p_oleRdr, "FIL_N1") <> 0 Then
                            drCur("RC042_H_FIL_NUM1") = .GetInt(.p_oleRdr, "FIL_N1")
                        End If
                    End If

                    'グルーピングキー名称
                    If .p_oleRdr("FIL_N4") = 0 Then
                        drCur("RC042_GRP_NM") = ""
                    Else
                        ' The group name is the FIL_N4 value written as a slashed date, or blank
                        ' when it is zero.
                        drCur("RC042_GRP_NM") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(.p_oleRdr("FIL_N4")))
                    End If

                    '取引先コード
                    drCur("RC042_TRI_CD") = .GetString(.p_oleRdr, "TRI_CD")
                    '取引先名
                    drCur("RC042_TRI_NM") = .GetString(.p_oleRdr, "TRI_NM1")
                    '店舗コード
                    drCur("RC042_MSE_CD") = .GetString(.p_oleRdr, "MSE_CD")
                    '配送会社名
                    drCur("RC042_SYA_NM") = .GetString(.p_oleRdr, "SYA_NM")
                    '店舗名
                    drCur("RC042_MSE_NM") = .GetString(.p_oleRdr, "MSE_NM")
                    '納品回数
                    drCur("RC042_H_FIL_CHR4") = .GetString(.p_oleRdr, "FIL_C4")
                    ' From here on, column suffixes do not always match the source, for example
                    ' the H_FIL_NUM2 column takes FIL_N2 but the M_FIL_NUM3 column takes GEN_TAN,
                    ' so check each pairing before moving fields.
                    drCur("RC042_H_FIL_NUM2") = .GetDouble(.p_oleRdr, "FIL_N2")
                    '納品伝票番号
                    drCur("RC042_H_FIL_NUM3") = .GetDouble(.p_oleRdr, "FIL_N3")
                    drCur("RC042_DEN_NO") = .GetString(.p_oleRdr, "DEN_NO")

                    drCur("RC042_H_FIL_CHR1") = .GetString(.p_oleRdr, "FIL_C1")
                    '部門コード
                    drCur("RC042_BUN_CD") = .GetString(.p_oleRdr, "BUN_CD")

                    drCur("RC042_H_FIL_CHR5") = .GetString(.p_oleRdr, "FIL_C5")
                    '売上区分
                    drCur("RC042_URI_KBN") = .GetString(.p_oleRdr, "URI_KBN")

                    ' Detail fields use GetDouble and GetString, so for header-only rows from the
                    ' LEFT JOIN their values come from whatever those helpers return for null.
                    drCur("RC042_GYO_NO") = .GetDouble(.p_oleRdr, "GYO_NO")
                    '商品コード
                    drCur("RC042_JAN_CD") = .GetString(.p_oleRdr, "JAN_CD")
                    '単位名
                    drCur("RC042_M_FIL_CHR3") = .GetString(.p_oleRdr, "M_FIL_C3")
                    '商品名
                    drCur("RC042_SHO_NM") = .GetString(.p_oleRdr, "SHO_NM")
                    '規格
                    drCur("RC042_SHO_KKK") = .GetString(.p_oleRdr, "SHO_KKK")
                    '数量
                    drCur("RC042_SU") = .GetDouble(.p_oleRdr, "SU")
                    '入数
                    drCur("RC042_IRISU") = .GetDouble(.p_oleRdr, "IRISU")
                    '発注数
                    drCur("RC042_HTN_SU") = .GetDouble(.p_oleRdr, "HTN_SU")
                    '原価単価
                    drCur("RC042_M_FIL_NUM3") = .GetDouble(.p_oleRdr, "GEN_TAN")
                    '原価金額
                    drCur("RC042_GEN_GAK") = .GetDouble(.p_oleRdr, "GEN_GAK")
                    ' The detail M_FIL_NUM4 column is filled from M_FIL_N2, not M_FIL_N4.
                    drCur("RC042_M_FIL_NUM4") = .GetDouble(.p_oleRdr, "M_FIL_N2")

                    'モール出力日付
                    If IsDBNull(.p_oleRdr("M_FIL_N1")) OrElse .p_oleRdr("M_FIL_N1") = 0 Then
                        drCur("RC042_M_FIL_CHR1") = ""
                    Else
                        drCur("RC042_M_FIL_CHR1") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(.p_oleRdr("M_FIL_N1")))
                    End If

                    ' The header CHR3 column takes FIL_C2, not FIL_C3.
                    drCur("RC042_H_FIL_CHR3") = .GetString(.p_oleRdr, "FIL_C2")

                    ' Counts the rows added so an empty result can be reported after the loop.
                    intCnt = intCnt + 1

                    dsTemp.Tables(0).Rows.Add(drCur)

                Loop

                ' The reader belongs to the shared context, so it is closed and cleared here
                ' before any later query opens a new one.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' With no rows, message 10 is shown and False is returned, so no empty report is
                ' built.
                If intCnt = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                    Return False
                End If

            End If

        End With

        Return True

    End Function

    '入力チェック処理
    Private Function LPblnDataCheck() As Boolean

        ' Collects the controls that fail a check; SetCtlError receives the whole set at once.
        Dim objErrContainer As New Collection

        ' Clears the previous error mark first, so a date that is now filled in no longer shows as
        ' an error.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        If Trim(cboSyoriDate.Text) = String.Empty Then
            ' The Tag holds the error text for SetCtlError: the label caption plus a request to
            ' specify it.
            cboSyoriDate.Tag = lblSyoriDate.Text & "を指定して下さい"
            objErrContainer.Add(cboSyoriDate)
        End If

        ITZ99Z.p_ITZ09C.SetCtlError(objErrContainer)

        If objErrContainer.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Fills both combos from the same filter on shipped, non-deleted, dated headers for this chain
    ''' and vendor. A combo keeps its old items when its query returns nothing.
    ''' </summary>
    Private Sub LPblnSetcboDate()

        Dim strSQL As String
        strSQL = ""

        ' Cuts the eight-digit date into yyyy/MM/dd text, which is the form that CDate later
        ' parses back into the query filter.
        strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf  '出荷確定日がNULLでない
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf  '削除フラグOFF
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf ' 予定日付がNULLでない
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT <> 0 " & vbCrLf ' 予定日付が0でない

        Dim strarrSyori() As Object
        'DBから設定
        ITZ99Z.p_ITZ09G.GetCboString(strarrSyori, 0, strSQL, True)

        '取得データがある時のみデータバインド
        If strarrSyori.GetLength(0) = 0 Then
        Else
            cboSyoriDate.Items.Clear()
            ' The array is copied before adding, so the items do not share it with the array
            ' reused by the store query below.
            cboSyoriDate.Items.AddRange(CType(strarrSyori.Clone, Object()))
        End If

        ' 店舗コンボボックスのデータソースを作成します
        strSQL = " SELECT DISTINCT ITTDNH.DNH_MSE_CD ,ITTDNH.DNH_MSE_NM " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf  '出荷確定日がNULLでない
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf  '削除フラグOFF
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf ' 予定日付がNULLでない
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT <> 0 " & vbCrLf ' 予定日付が0でない

        ' Column index 1 is passed for this two-column query of store code and name.
        Call ITZ99Z.p_ITZ09G.GetCboString(strarrSyori, 1, strSQL, True)

        '取得データがある時のみデータバインド
        If strarrSyori.GetLength(0) = 0 Then
        Else
            cboMse.Items.Clear()
            cboMse.Items.AddRange(CType(strarrSyori.Clone, Object()))
        End If

    End Sub

    ''' <summary>
    ''' Stamps the shipping report issue time on unissued headers for the chosen date and store,
    ''' using strMseCD from the last LPblnCreateDS. Returns the result of the update execution.
    ''' </summary>
    Private Function LPblnUpdDNH() As Boolean
        Dim strUpdSQL As String

        ' When the year formats to fewer than four characters, the date goes through GetSeireki
        ' with the configuration table, takes six characters from position 3 and adds slashes;
        ' otherwise a plain four-digit-year format is used.
        If (Format(Date.Now, "yyyy")).Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Microsoft.VisualBasic.Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        strUpdSQL = "UPDATE ITTDNH SET "
        ' The timestamp is written as a quoted string in yyyy/MM/dd HH:mm:ss form.
        strUpdSQL = strUpdSQL & " DNH_SHH_DT = '" & strNow & "'"
        strUpdSQL = strUpdSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strUpdSQL = strUpdSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strUpdSQL = strUpdSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf  '出荷確定日がNULLでない
        ' Only headers with no issue time are stamped, so a later reprint keeps the first issue
        ' time.
        strUpdSQL = strUpdSQL & " AND ITTDNH.DNH_SHH_DT IS NULL " & vbCrLf  '出荷報告発行日がNULL(未発行）
        ' Same date conversion as the report query, so the update covers the same headers that
        ' were read for printing.
        strUpdSQL = strUpdSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboSyoriDate.Text), "yyyyMMdd") & vbCrLf
        strUpdSQL = strUpdSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf  '削除フラグOFF

        '店舗コードの入力がある場合
        If strMseCD <> String.Empty Then
            strUpdSQL = strUpdSQL & " AND ITTDNH.DNH_MSE_CD ='" & Replace(strMseCD, "'", "''") & "' "
        End If

        ' Returns the executor's result, and the callers show message 91 when it is False.
        If ITZ99Z.p_ITZ09D.Execute(strUpdSQL) = True Then
            Return True
        Else
            Return False
        End If


    End Function

End Class
