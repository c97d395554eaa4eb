''' <summary>
''' Provides a screen where the user picks a timestamp and then prints or previews a proof list for
''' transmission, built from ITTNHH header rows joined to ITTNHM detail rows. On load it applies
''' screen settings from the function configuration and hides the new and save buttons. It also
''' fills the date combo from distinct NHH_ASNS_DT values for the session's chain and vendor codes,
''' and writes an operation-history entry. When button 2 or 3 of ctlToolBar is clicked, the handler
''' validates the date, looks up the report and schema paths in system configuration, has
''' LPblnCreateDS rebuild dsTemp, and passes dsTemp to an ITZP.ClsITZ014 report object, which prints
''' it (button 2) or previews it (button 3). dsTemp and strSchemaPath are shared form state, so the
''' schema path must be set before LPblnCreateDS runs; PrintReport reuses whatever dsTemp holds at
''' the time. Closing the form drops the configuration data and writes the closing history entry.
''' </summary>
Public Class CLSITOPIP031
    Inherits ITZP.ClsITZ013

    '送信プルーフリスト

    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Supplies the data-access helpers used here (the p_ITZ09D reader for the report query and
    ''' p_ITZ09G for the combo list), while ITZ99Z supplies configuration, messages, logging, paths
    ''' and the session codes.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPIP777 As ClsITOPIP777

    Private strReportPath As String
    ''' <summary>
    ''' The same ID is the key for both the REPORT and the SCHEMA configuration entries, and it is
    ''' also passed to PrepareReport.
    ''' </summary>
    Private strReportID As String = "RPTITOPIP031"

    ''' <summary>
    ''' Replaced by a new DataSet on every LPblnCreateDS call, with its first table shaped by the
    ''' schema file; it is public, so PrintReport and outside code read the most recently built
    ''' data.
    ''' </summary>
    Public dsTemp As New DataSet
    Public drTemp As DataRow

    ''' <summary>
    ''' Set only by the toolbar handler just before LPblnCreateDS, which reads it; PrintReport never
    ''' sets it.
    ''' </summary>
    Private strSchemaPath As String
#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' This overload builds its own helper objects with Nothing arguments instead of sharing a
    ''' caller's.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z(Nothing)
        ITO99Z = New ITOP.ClsITO99Z(Nothing)
    End Sub
    ''' <summary>
    ''' Uses the caller's helper instances, so the session chain and vendor codes used in the
    ''' queries come from them.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

#End Region
    '****************************
    '初期処理
    '****************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '一覧画面定義情報が取得できた場合
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPIP", "ITOPIP03") Then
            '一覧画面定義情報から画面状態を設定する
            With ITZ99Z.p_ITZ09E
                ' Runs only when GetConfFile succeeded; otherwise the form and the label keep
                ' their designer settings. The form key passed here is the same one dropped in
                ' OnClosed.
                .SetFrmProp("CLSITOPIP031", Me, .p_dsFuncConf.Tables("ITOPIP03"))

                .SetCtlProp(Me.Name, lblSyoriDate, .p_dsFuncConf.Tables("ITOPIP03"))
            End With
        End If

        '画面初期表示処理
        LP_SetDisplayStatus()
        '画面初期設定
        LP_InitForm()

        '画面を表示する
        Me.Refresh()

        '操作履歴
        ITZ99Z.p_ITZ09F.WriteOPHistory( _
                         2, _
                         ITZ99Z.p_strChainCD, _
                         ITZ99Z.p_strChainNM, _
                         ITZ99Z.p_strVenderCD, _
                         ITZ99Z.p_strVenderNM, _
                         ITZ99Z.p_ITZ09C.GetFormName(Me), _
                         ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub


    '****************************
    '終了処理
    '****************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '機能定義情報の保持を開放する
        ITZ99Z.p_ITZ09E.DropConfData("ITOPIP", "ITOPIP03")
        ' The first call drops the function-level data; the second passes the form key that
        ' SetFrmProp used in OnLoad.
        ITZ99Z.p_ITZ09E.DropConfData("ITOPIP", "ITOPIP03", "CLSITOPIP031")
        Dim strformname As String
        ' The history name is the caption before the first "(", so a caption "Proof(X)" gives
        ' "Proof"; with no parenthesis the control Name is used, unlike OnLoad, which uses
        ' GetFormName.
        If Me.Text.IndexOf("(") > -1 Then
            strformname = Me.Text.Split("(")(0)
        Else
            strformname = Me.Name
        End If
        '操作履歴
        ITZ99Z.p_ITZ09F.WriteOPHistory( _
                            2, _
                            ITZ99Z.p_strChainCD, _
                            ITZ99Z.p_strChainNM, _
                            ITZ99Z.p_strVenderCD, _
                            ITZ99Z.p_strVenderNM, _
                            strformname, _
                            strformname & "終了")

    End Sub
    '****************************
    '画面初期表示処理
    '****************************
    Private Sub LP_SetDisplayStatus()

        '新規ボタンの配置
        tbbHome.Visible = False
        ' Called again after each toolbar click, so these buttons stay hidden even if something
        ' else shows them.
        tbbHome.ToolTipText = ""

        '登録ボタンの配置
        tbbSave.Visible = False
        tbbSave.ToolTipText = ""

    End Sub

    '****************************
    '画面初期設定
    '****************************
    Private Sub LP_InitForm()

        '処理日付の設定
        LPblnSetcboDate()

    End Sub

#Region "メニュー制御処理"
    '*********************************************************************************
    '機能    
    '       メニューのクリック処理呼び分け
    '引数    
    '       sender:押されたメニュー
    '       e:イベントオブジェクト
    '戻り値  
    '備考    
    '*********************************************************************************
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                            Handles ctlToolBar_Exit.ButtonClick, _
                                    ctlToolBar.ButtonClick

        ' Declared as Object, so the PrepareReport, ShowDialog, PrintReport and Dispose calls are
        ' resolved late, at run time.
        Dim fcReport As Object
        Dim drSource() As DataRow
        Dim strValue As String = ""

        ' Both toolbars share this handler; the sender's Name picks the branch.
        Select Case CType(sender, System.Windows.Forms.ToolBar).Name
            Case "ctlToolBar_Exit"
                'ボタン領域（終了ボタン）
                Me.Close()
                ' Return skips the re-enable and button reset below, because the form is closing.
                Return
            Case "ctlToolBar"
                ' Only button indexes 2 and 3 do anything; any other index falls through to the
                ' re-enable and button reset.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    'レポート出力ボタン
                    Case 2, 3
                        'データエラーチェック
                        If LPblnDataCheck() Then

                            'レポートファイルのパス取得
                            strReportPath = String.Empty
                            ' GetConfInfo fills drSource with the matching rows, and the VALUE of
                            ' the first row is joined to the base report folder; if the lookup
                            ' fails or VALUE is null, strReportPath stays empty and the check
                            ' below shows message 3.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSource) Then
                                If Not IsDBNull(drSource(0)("VALUE")) Then
                                    strValue = drSource(0)("VALUE")
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)
                                End If
                            End If

                            'スキーマファイルのパス取得
                            strSchemaPath = String.Empty
                            ' Same lookup for the schema file, joined to the base schema folder;
                            ' if it fails, strSchemaPath stays empty, which leads to message 4.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSource) Then
                                If Not IsDBNull(drSource(0)("VALUE")) Then
                                    strValue = drSource(0)("VALUE")
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
                                End If
                            End If

                            ' Checked in this order: report path, then schema path, then data
                            ' build; LPblnCreateDS shows its own message when it fails.
                            If strReportPath = String.Empty Then
                                '定義不正メッセージ表示
                                ITZ99Z.p_ITZ09C.ShowMsgBox(3, Nothing, Me.Text)
                            ElseIf strSchemaPath = String.Empty Then
                                '定義不正メッセージ表示
                                ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                            ElseIf LPblnCreateDS() Then
                                '帳票データの作成

                                Me.Enabled = False

                                '========================================
                                'fcReportの生成
                                '========================================
                                fcReport = New ITZP.ClsITZ014(ITZ99Z)

                                ' The form stays disabled until the report object returns; a False
                                ' result means the data or layout was rejected and nothing is
                                ' output.
                                If Not fcReport.PrepareReport(strReportPath, strReportID, dsTemp) Then
                                    '帳票データが正しくない場合
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(3, Nothing, Me.Text)
                                Else
                                    ' Index 3 shows a modal preview; index 2 prints directly
                                    ' without one.
                                    If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                        'プレビューの表示
                                        fcReport.ShowDialog()
                                    Else
                                        'すぐ印刷
                                        fcReport.PrintReport()
                                    End If
                                    ' The report is disposed and the reference cleared here, so
                                    ' the Dispose below only runs when PrepareReport returned False.
                                    fcReport.Dispose()
                                    fcReport = Nothing
                                End If
                            End If
                        End If
                End Select
                ' Re-enabled after every ctlToolBar click, including clicks where no report was
                ' built.
                Me.Enabled = True

                'オブジェクトの判定
                If Not IsNothing(fcReport) Then
                    'fcReportの開放
                    fcReport.Dispose()
                End If

                '各ボタンのVISIBLEの設定
                LP_SetDisplayStatus()
        End Select

    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds dsTemp from the schema at strSchemaPath, then queries headers joined to details for
    ''' the session chain, the session vendor and the chosen timestamp, and copies each reader row
    ''' into a new row of table 0. It returns True only when at least one row was added. It returns
    ''' False when the schema read fails (message 4), when no rows are found (message 10), or when
    ''' the reader cannot be opened, in which case the value is left at its default False and no
    ''' message is shown.
    ''' </summary>
    Public Function LPblnCreateDS() As Boolean
        '-------------------------------------------------------------------------------
        '機能        処理データの取得・設定
        '引数        なし
        '返り値      True      - 正常終了 
        '            False     - 異常終了
        '---------------------------------------------------------------------------

        Dim strSQL As String                        'SQL文
        Dim dt As DateTime
        Dim dr As DataRow

        Dim intDataCount As Integer = 0

        ' A new DataSet on each call keeps rows from an earlier run out of the next report.
        dsTemp = Nothing
        dsTemp = New DataSet
        'xmlのスキーマを読込む
        Try
            ' Table 0 and its RIP031_ columns come only from this schema, so every column name
            ' assigned below must exist in it.
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
            ' The log entry records the schema path with the exception text, so a bad
            ' configuration value can be traced.
            ITZ99Z.WriteLog(Me.Text, _
                            "LPblnCreateDS", _
                            "スキーマパス=" & strSchemaPath, _
                            ex.Message)
            '異常終了
            LPblnCreateDS = False
            Exit Function
        End Try


        ' LPblnDataCheck only ensures the text is not blank, so this parse relies on the combo
        ' holding the values loaded by LPblnSetcboDate.
        dt = CDate(cboSyoriDate.Text)

        ' Selects every header (NHH_) and detail (NHM_) column, though only some of them are
        ' copied into the report rows below.
        strSQL = "SELECT "

        strSQL = strSQL & " ITTNHH.NHH_SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_BUN_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_KEY_DATE, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_NOU_TIME, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_SHK_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_SHK_TIME, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_TTL_KONSU, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_TTL_HTNSU, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_TTL_SU, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_TRN_METHD, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_HTN_SU, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_SU, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_MSE_NM, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_KON_NO, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_SHK_KONSU, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_SWK_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_KON_HTNSU, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_KON_SOSU, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_KSIZ_TATE, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_KSIZ_YOKO, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_KSIZ_TAKA, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_KON_JURYO, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_CASE_KBN, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_FIL_CHR3, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_FIL_CHR4, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_FIL_CHR5, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_FIL_NUM1, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_FIL_NUM2, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_FIL_NUM3, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_FIL_NUM4, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_FIL_NUM5, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_NHL_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_KGL_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_SKL_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_ASNK_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_ASNS_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_ADD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_ADD_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_UPD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_UPD_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_DEL_F, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_BUN_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_GYO_NO, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_KPN_FLG, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_H_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_S_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_HAT_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_IRISU, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_HTN_SU, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_SU, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_SYU_SU, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_GEN_TAN, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_BAI_TAN, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_GEN_KEI, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_BAI_KEI, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_KPN_SU, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_KPN_RYU, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_HAT_KBN, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_URI_KBN, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_SHO_KBN, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_SHO_RITU, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_FIL_CHR3, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_FIL_CHR4, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_FIL_CHR5, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_FIL_NUM1, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_FIL_NUM2, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_FIL_NUM3, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_FIL_NUM4, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_FIL_NUM5, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_ADD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_ADD_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_UPD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_UPD_DT, " & vbCrLf
        strSQL = strSQL & " ITTNHM.NHM_DEL_F " & vbCrLf

        ' A LEFT JOIN keeps a header that has no matching detail; it yields one row with null NHM_
        ' fields. Rows are matched on SYA_CD, TRI_CD, MSE_CD, BUN_CD and NOU_DT, and on the
        ' header's KEY_DATE against the detail's ADD_DT.
        strSQL = strSQL & " FROM  ITTNHH LEFT JOIN ITTNHM ON " & vbCrLf
        strSQL = strSQL & " (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " And (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) And (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " And  (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) AND (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf
        strSQL = strSQL & " And (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf


        ' The session codes are inlined with single quotes doubled, so a code A'B becomes 'A''B'
        ' inside the literal.
        strSQL = strSQL & " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf


        ' The timestamp is matched by formatting both sides as text; dt is concatenated into the
        ' SQL as text and turned back into a date by CDATE inside the query.
        strSQL = strSQL & " And FORMAT(ITTNHH.NHH_ASNS_DT,'yyyy/MM/dd HH:MM:SS') = "
        strSQL = strSQL & "Format(CDATE('" & dt & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf


        ' Only rows not flagged as deleted are reported, which matches the filter used to build
        ' the combo list.
        strSQL = strSQL & " And ITTNHH.NHH_DEL_F = 0 " & vbCrLf

        ' This order fixes the report line order: delivery date, store code, detail flag, slip
        ' number, then line number.
        strSQL = strSQL & " order by ITTNHH.NHH_NOU_DT,ITTNHH.NHH_MSE_CD,ITTNHM.NHM_KPN_FLG,ITTNHM.NHM_DEN_NO,ITTNHM.NHM_GYO_NO " & vbCrLf

        'nullチェック
        strSQL = strSQL & ""

        With ITO99Z.p_ITZ09D

            ' When the reader opens, every row is mapped, including header-only rows from the LEFT
            ' JOIN.
            If .OpenReader(.p_oleRdr, strSQL) Then
                '取得データが存在する場合

                'fcReportへの受け渡し用データテーブルの取得
                While .p_oleRdr.Read

                    dr = dsTemp.Tables(0).NewRow()
                    dr("RIP031_ASNS_DT") = .GetDate(.p_oleRdr, "NHH_ASNS_DT")

                    ' Numeric dates that are null or 0 both become an empty string; any other
                    ' value is formatted by EditDateSrash.
                    If IsDBNull(.p_oleRdr("NHH_NOU_DT")) Then
                        dr("RIP031_NOU_DT") = ""
                    Else
                        If .p_oleRdr("NHH_NOU_DT") = 0 Then
                            dr("RIP031_NOU_DT") = ""
                        Else
                            dr("RIP031_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.p_oleRdr("NHH_NOU_DT"))
                        End If
                    End If

                    ' The detail date follows the same rule, which also covers header-only rows
                    ' where this column is null.
                    If IsDBNull(.p_oleRdr("NHM_HAT_DT")) Then
                        dr("RIP031_HAT_DT") = ""
                    Else
                        If .p_oleRdr("NHM_HAT_DT") = 0 Then
                            dr("RIP031_HAT_DT") = ""
                        Else
                            dr("RIP031_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.p_oleRdr("NHM_HAT_DT"))
                        End If
                    End If

                    ' The remaining columns are copied through GetString and GetDouble under the
                    ' reader column names.
                    dr("RIP031_MSE_CD") = .GetString(.p_oleRdr, "NHH_MSE_CD")   '店舗発注書コード
                    dr("RIP031_TRI_CD") = .GetString(.p_oleRdr, "NHH_TRI_CD")   '取引先コード
                    dr("RIP031_TRI_NM") = .GetString(.p_oleRdr, "NHH_TRI_NM")   '取引先名
                    dr("RIP031_BUN_CD") = .GetString(.p_oleRdr, "NHH_BUN_CD")   '分類コード

                    dr("RIP031_DEN_KBN") = .GetString(.p_oleRdr, "NHM_DEN_KBN")   '伝区
                    ' The header totals NHH_HTN_SU and NHH_SU go into the SHK_CASESU and
                    ' SHK_HAKOSU report columns.
                    dr("RIP031_SHK_CASESU") = .GetDouble(.p_oleRdr, "NHH_HTN_SU")
                    dr("RIP031_SHK_HAKOSU") = .GetDouble(.p_oleRdr, "NHH_SU")

                    dr("RIP031_DEN_NO") = .GetString(.p_oleRdr, "NHM_DEN_NO")
                    dr("RIP031_GYO_NO") = .GetString(.p_oleRdr, "NHM_GYO_NO")
                    dr("RIP031_JAN_CD") = .GetString(.p_oleRdr, "NHM_JAN_CD")
                    dr("RIP031_SHO_NM") = .GetString(.p_oleRdr, "NHM_SHO_NM")
                    dr("RIP031_IRISU") = .GetDouble(.p_oleRdr, "NHM_IRISU")
                    dr("RIP031_HTN_SU") = .GetDouble(.p_oleRdr, "NHM_HTN_SU")
                    dr("RIP031_HAT_SU") = .GetDouble(.p_oleRdr, "NHM_SU")
                    dr("RIP031_SHK_SU") = .GetDouble(.p_oleRdr, "NHM_SYU_SU")
                    dr("RIP031_GEN_TAN") = .GetDouble(.p_oleRdr, "NHM_GEN_TAN")
                    dr("RIP031_GEN_KEI") = .GetDouble(.p_oleRdr, "NHM_GEN_KEI")
                    dr("RIP031_BAI_TAN") = .GetDouble(.p_oleRdr, "NHM_BAI_TAN")
                    dr("RIP031_BAI_KEI") = .GetDouble(.p_oleRdr, "NHM_BAI_KEI")
                    dr("RIP031_KPN_SU") = .GetDouble(.p_oleRdr, "NHM_KPN_SU")
                    dr("RIP031_KPN_KBN") = .GetString(.p_oleRdr, "NHM_KPN_RYU")

                    ' Counts the added rows so that an opened but empty result can be reported
                    ' below.
                    intDataCount += 1

                    'データセットに出力データセットを追加
                    dsTemp.Tables(0).Rows.Add(dr)

                End While

                ' Closed and cleared on the helper object, so the next OpenReader on p_oleRdr
                ' starts without a leftover reader.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' Zero rows shows message 10 and returns False, so the toolbar handler creates no
                ' report object.
                If intDataCount = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    '異常終了
                    LPblnCreateDS = False
                Else
                    LPblnCreateDS = True
                End If
            Else
                ' The close is wrapped in an empty Catch because the reader may not exist after a
                ' failed open; the function still returns its default False.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch
                End Try
            End If
        End With

    End Function
    ''' <summary>
    ''' Prints the current dsTemp directly, without validation, rebuilding or preview. It looks up
    ''' the report path again but not the schema, returns True when dsTemp is Nothing without
    ''' printing, and shows message 4 when the configuration lookup fails.
    ''' </summary>
    Public Function PrintReport() As Boolean
        '-------------------------------------------------------------------------------
        '機能        fcReportへの印刷物レイアウトファイル、レポートID、DataSet情報を
        '            設定
        '引数        なし
        '返り値      True      - 正常終了 
        '            False     - 異常終了
        '---------------------------------------------------------------------------

        'ローカル変数宣言
        Dim fcReport As Object              'fcReportオブジェクト
        Dim drSource() As DataRow           'レポートフォーム格納パス

        ' dsTemp starts as a new DataSet and LPblnCreateDS always assigns a new one, so this
        ' branch is reached only when outside code sets the public field to Nothing.
        If IsNothing(dsTemp) Then
            PrintReport = True
        Else
            'レポートフォーム格納パス取得
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSource) = True Then
                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, drSource(0)("Value"))

                'レポートオブジェクトのインスタンス生成
                fcReport = New ITZP.ClsITZ014(ITZ99Z)

                '-------------------------------------------------------------------------------
                'レポートデータ作成・設定
                '-------------------------------------------------------------------------------
                If Not fcReport.PrepareReport(strReportPath, strReportID, dsTemp) Then
                    ' Disposed before the message is shown, because the method exits right after
                    ' it.
                    fcReport.Dispose()
                    '帳票データが正しくない場合
                    ITZ99Z.p_ITZ09C.ShowMsgBox(3, Nothing, Me.Text)
                    '異常終了
                    PrintReport = False
                    Exit Function
                End If

                'レポートの印刷
                fcReport.PrintReport()
                ' Disposed after the print call; success is reported below.
                fcReport.Dispose()
            Else
                '定義不正メッセージ表示
                ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                '異常終了
                PrintReport = False
                Exit Function
            End If

            PrintReport = True
        End If


    End Function

    ''' <summary>
    ''' Clears any earlier error mark on the combo, collects each failing control in col with its
    ''' message in Tag, and passes col to SetCtlError. It returns True only when nothing was
    ''' collected.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean

        Dim col As New Collection

        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        If Trim(cboSyoriDate.Text) = String.Empty Then
            ' The message is built from the label's current text, so it follows any caption set
            ' from the configuration in OnLoad.
            cboSyoriDate.Tag = lblSyoriDate.Text & "を指定して下さい"
            col.Add(cboSyoriDate)

        End If

        ' Called even when col is empty, after the error mark was cleared above.
        ITZ99Z.p_ITZ09C.SetCtlError(col)

        If col.Count = 0 Then
            LPblnDataCheck = True

        Else
            LPblnDataCheck = False

        End If


    End Function

    ''' <summary>
    ''' Fills the combo with distinct formatted NHH_ASNS_DT values, newest first, for the session's
    ''' chain and vendor codes, keeping only rows where both NHH_ASNK_DT and NHH_ASNS_DT are set and
    ''' the row is not deleted. If the query returns nothing, the existing items stay untouched.
    ''' </summary>
    Private Sub LPblnSetcboDate()
        Dim strSQL As String                        'SQL文
        Dim strstr() As Object                      '処理日付のリスト格納

        '処理日付のリスト

        strSQL = " SELECT DISTINCT format(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss')" & vbCrLf
        strSQL = strSQL & " FROM ITTNHH " & vbCrLf

        strSQL = strSQL & " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "  AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        strSQL = strSQL & "  AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & "  AND ITTNHH.NHH_ASNS_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & "  AND ITTNHH.NHH_DEL_F = 0" & vbCrLf

        ' The ordering applies to the formatted text, not the raw date, so the sort follows the
        ' pattern's field order.
        strSQL = strSQL & " ORDER BY format(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss') DESC"

        ' Loads column 0 of each result row into strstr.
        ITO99Z.p_ITZ09G.GetCboString(strstr, 0, strSQL, True)
        If strstr.GetLength(0) = 0 Then
            Exit Sub
        End If

        cboSyoriDate.Items.Clear()
        ' The combo text becomes the value that LPblnCreateDS parses with CDate and matches
        ' against NHH_ASNS_DT.
        cboSyoriDate.Items.AddRange(strstr.Clone)

    End Sub
End Class
