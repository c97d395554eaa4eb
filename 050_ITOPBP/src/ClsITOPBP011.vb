' Prints or previews one of three lists for the session's chain and vendor codes over a period
' taken from two date pickers. Afterwards it writes an issue time onto the source rows when
' ITZ99Z.p_ITZ014_IsPrinted is True. A toolbar click validates the period and the list choice,
' looks up the chosen list's report and schema paths in the system config table, formats the
' period, and calls one of three builders that fill dsTemp from a SELECT. The handler then gives
' dsTemp to an ITZP.ClsITZ014 report object and, after the preview dialog or the print, calls the
' matching update method. The builders and updates read shared fields (strSchemaPath, strSTART_DT,
' strEND_DT) and the pickers, so the handler must set those first; every exit of the print path
' ends at one label that re-enables the form and disposes the report object.
Imports System.Text

''' <summary>
''' Each print or preview click overwrites the fields below, so they hold only the most recent run's
''' paths, data and period text.
''' </summary>
Public Class CLSITOPBP011

#Region "クラス内変数の定義"

    ''インスタンスの生成
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Every SELECT and UPDATE in this class runs through this object's p_ITZ09D member; ITZ99Z
    ''' supplies config lookups, message boxes, logging, date helpers and the chain and vendor codes
    ''' that filter every query.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z

    ''' <summary>
    ''' Cleared before each lookup and left empty when no config row is found or its VALUE is null;
    ''' an empty value makes the click show message code 3 and stop before any data is read.
    ''' </summary>
    Private strReportPath As String           ''レポート帳票の存在パス
    ''' <summary>
    ''' Each report ID is used three ways: as the entry ID for the REPORT-kind config lookup, for
    ''' the SCHEMA-kind lookup, and as the ID passed to PrepareReport, so changing one value changes
    ''' all three.
    ''' </summary>
    Private strReportID_sai As String = "RptITOPBP001"   ''帳票オブジェクトID（差異）
    Private strReportID_henpin As String = "RptITOPBP002"  ''帳票オブジェクトID（返品）
    Private strReportID_jyuryo As String = "RptITOPBP003"  ''帳票オブジェクトID（受領）

    ''' <summary>
    ''' Replaced by a new DataSet at the start of each builder and shaped from the XSD at
    ''' strSchemaPath; only its first table is filled, and the whole set is handed to PrepareReport.
    ''' </summary>
    Public dsTemp As New DataSet  '''データセット

    Public drTemp As DataRow
    ''' <summary>
    ''' Set by the toolbar handler from the SCHEMA config entry and read by the three builders; a
    ''' builder called without a prior click sees it unset or holding the previous click's value.
    ''' </summary>
    Dim strSchemaPath As String
    ''' <summary>
    ''' Written by each update method just before it is quoted into the UPDATE, so it holds the last
    ''' issue time that was stamped.
    ''' </summary>
    Private strNow As String
    ''' <summary>
    ''' Both hold the picker dates as yyyy/MM/dd text and are copied unchanged into every report row
    ''' as period fields.
    ''' </summary>
    Private strSTART_DT As String
    Private strEND_DT As String

#End Region

#Region "共通メソッド(ClsITZ013から派生させる)"

    '-------------------------------------------------------------------------------
    '　機能：コンストラクタ
    '　引数：なし
    '　処理：なし
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Public Sub New()

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ''インスタンスの生成
        ITZ99Z = New ITZP.ClsITZ99Z(IsMDI:=False)
        ' This constructor builds its own helper instances, while the other constructor reuses the
        ' caller's.
        ITO99Z = New ITOP.ClsITO99Z(IsMDI:=False)
    End Sub
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z, ByVal paraMODE As Integer)

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Both objects are stored as references, so config data, chain and vendor codes, the
        ' reader held in p_ITZ09D and the p_ITZ014_IsPrinted flag are the caller's own.
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能： 初期表示処理
    ' 引数： e As System.EventArgs
    ' 戻値： なし
    '-------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '----------------------------------------
        '画面項目情報を取得し、表示制御を行う
        '----------------------------------------
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPBP", "ITOPBP01") = True Then
            ' Runs only when GetConfFile returns True; otherwise the form and the three radio
            ' buttons keep their designer settings. The ITOPBP01 data loaded here is dropped again
            ' in OnClosed.
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(strScreenId:="CLSITOPBP011", frmId:=Me, dtConf:=.p_dsFuncConf.Tables("ITOPBP01"))
                .SetCtlProp(strScreenId:=Me.Name, ctlId:=rbo_Sai, dtConf:=.p_dsFuncConf.Tables("ITOPBP01"))
                .SetCtlProp(strScreenId:=Me.Name, ctlId:=rbo_Henpin, dtConf:=.p_dsFuncConf.Tables("ITOPBP01"))
                .SetCtlProp(strScreenId:=Me.Name, ctlId:=rbo_Jyuryo, dtConf:=.p_dsFuncConf.Tables("ITOPBP01"))
            End With
        End If

        '----------------------------------------
        'ボタン表示制御
        '----------------------------------------
        LP_SetDisplayStatus()
        ' Repaints after the home and save buttons are hidden; the history entry written next
        ' carries the form name plus a start suffix, paired with an end entry written in OnClosed.
        Me.Refresh()

        '''操作履歴が1以上の場合、操作履歴テーブルを更新する

        ITZ99Z.p_ITZ09F.WriteOPHistory(nFinalStatusKBN:=2 _
                                       , Cd1:=ITZ99Z.p_strChainCD _
                                       , Cd2:=ITZ99Z.p_strChainNM _
                                       , Cd3:=ITZ99Z.p_strVenderCD _
                                       , Cd4:=ITZ99Z.p_strVenderNM _
                                       , strDispName:=ITZ99Z.p_ITZ09C.GetFormName(Me) _
                                       , strOPDetails:=ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    '-----------------------------------------------------------------------
    ' 機能： 終了処理
    ' 引数： e As System.EventArgs
    ' 戻値： なし
    '-----------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ''------------------
        ''''預かり情報ファイルの破棄
        ''------------------
        ITZ99Z.p_ITZ09E.DropConfData("ITOPBP", "ITOPBP01")

        '''操作履歴が1以上の場合、操作履歴テーブルを更新する
        ITZ99Z.p_ITZ09F.WriteOPHistory(nFinalStatusKBN:=2 _
                                       , Cd1:=ITZ99Z.p_strChainCD _
                                       , Cd2:=ITZ99Z.p_strChainNM _
                                       , Cd3:=ITZ99Z.p_strVenderCD _
                                       , Cd4:=ITZ99Z.p_strVenderNM _
                                       , strDispName:=ITZ99Z.p_ITZ09C.GetFormName(Me) _
                                       , strOPDetails:=ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    '-----------------------------------------------------------------------
    ' 機能： ボタンの状態制御(初期表示用)
    ' 引数： 
    ' 戻値： 
    '-----------------------------------------------------------------------
    Private Sub LP_SetDisplayStatus()
        ''ホームボタン無効
        tbbHome.Visible = False
        ' Called at load and again at the end of every print or preview click, so the home and
        ' save buttons are hidden again after each run.
        tbbHome.ToolTipText = ""

        ''保存ボタン無効
        tbbSave.Visible = False
        tbbSave.ToolTipText = ""
    End Sub

    '-----------------------------------------------------------------------
    ' 機能： ファンクションボタンの状態制御
    ' 引数： object sender  : コントロールオブジェクト
    '        ToolBarButtonClickEventArgs e : イベントパラメータ
    ' 戻値： なし
    '------------------------------------------------------------------------

    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Stays Nothing until the report object is created; the exit block disposes it only when
        ' set, so exits taken before creation skip Dispose.
        Dim objCrpt As Object = Nothing               ''帳票オブジェクト
        ' Filled through GetConfInfo's drAry argument and reused for all six lookups; only the
        ' first row's VALUE column is read.
        Dim drwSCONF() As DataRow                     ''データロウ
        Dim strPath As String = ""                    ''パスを格納

        ' The handler serves two toolbars, so the sender's control name decides between closing
        ' the form and running the print path.
        Select Case DirectCast(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"                  ''終了ボタン押下時処理         
                ' Exit Sub skips the LP_EXIT block, so no re-enable, dispose or button reset runs
                ' on close.
                Me.Close()
                Exit Sub

            Case "ctlToolBar"
                ' Index 3 is preview and index 2 is print, as the later test on index 3 shows; any
                ' other index matches no case and falls through to LP_EXIT, which only re-enables
                ' the form and resets the buttons.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button) ''ボタンの位置判定
                    Case 2, 3    ''工程No:100
                        ''****************************************************
                        ''' データチェック
                        ''****************************************************
                        If LPblnDataCheck() = False Then
                            ' A validation failure jumps to the shared exit before the form is
                            ' disabled or any path is looked up.
                            GoTo LP_EXIT
                        End If

                        ''レポート帳票サーバパスを取得
                        strReportPath = String.Empty
                        ' The three branches differ only in the report ID; the first checked radio
                        ' in Sai, Henpin, Jyuryo order wins, and LPblnDataCheck has already
                        ' rejected the case with none checked.
                        If rbo_Sai.Checked = True Then
                            ''''レポート定義ファイルが存在するか？
                            If ITZ99Z.p_ITZ09E.GetConfInfo(strScreen:="REPORT" _
                                                          , strEntryID:=strReportID_sai _
                                                          , strConfigKind:="REPORT" _
                                                          , dtConf:=ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0) _
                                                          , drAry:=drwSCONF) Then

                                ''''帳票パス情報が設定されているか？
                                If Not IsDBNull(drwSCONF(0).Item("VALUE")) Then
                                    ' The config value is a relative part that Combine joins onto
                                    ' ITZ99Z.p_strReportPath; a null VALUE leaves strReportPath
                                    ' empty and the click stops with message code 3.
                                    strPath = CType(drwSCONF(0).Item("VALUE"), String)
                                    ''レポート帳票サーバパス設定
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strPath)
                                End If
                            End If
                        ElseIf rbo_Henpin.Checked = True Then
                            ''''レポート定義ファイルが存在するか？
                            If ITZ99Z.p_ITZ09E.GetConfInfo(strScreen:="REPORT" _
                                                          , strEntryID:=strReportID_henpin _
                                                          , strConfigKind:="REPORT" _
                                                          , dtConf:=ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0) _
                                                          , drAry:=drwSCONF) Then

                                ''''帳票パス情報が設定されているか？
                                If Not IsDBNull(drwSCONF(0).Item("VALUE")) Then
                                    strPath = CType(drwSCONF(0).Item("VALUE"), String)
                                    ''レポート帳票サーバパス設定
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strPath)
                                End If
                            End If
                        ElseIf rbo_Jyuryo.Checked = True Then
                            ''''レポート定義ファイルが存在するか？
                            If ITZ99Z.p_ITZ09E.GetConfInfo(strScreen:="REPORT" _
                                                          , strEntryID:=strReportID_jyuryo _
                                                          , strConfigKind:="REPORT" _
                                                          , dtConf:=ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0) _
                                                          , drAry:=drwSCONF) Then

                                ''''帳票パス情報が設定されているか？
                                If Not IsDBNull(drwSCONF(0).Item("VALUE")) Then
                                    strPath = CType(drwSCONF(0).Item("VALUE"), String)
                                    ''レポート帳票サーバパス設定
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strPath)
                                End If
                            End If
                        End If
                        ' Repeats the same three-way lookup with config kind SCHEMA and joins the
                        ' value onto ITZ99Z.p_strSchemaPath; drwSCONF and strPath are overwritten,
                        ' which does not matter because the report path is already built.
                        strSchemaPath = String.Empty
                        If rbo_Sai.Checked = True Then
                            ''''レポート定義ファイルが存在するか？
                            If ITZ99Z.p_ITZ09E.GetConfInfo(strScreen:="REPORT" _
                                                          , strEntryID:=strReportID_sai _
                                                          , strConfigKind:="SCHEMA" _
                                                          , dtConf:=ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0) _
                                                          , drAry:=drwSCONF) Then

                                ''''帳票パス情報が設定されているか？
                                If Not IsDBNull(drwSCONF(0).Item("VALUE")) Then
                                    strPath = CType(drwSCONF(0).Item("VALUE"), String)
                                    ''レポート帳票サーバパス設定
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strPath)
                                End If
                            End If
                        ElseIf rbo_Henpin.Checked = True Then
                            ''''レポート定義ファイルが存在するか？
                            If ITZ99Z.p_ITZ09E.GetConfInfo(strScreen:="REPORT" _
                                                          , strEntryID:=strReportID_henpin _
                                                          , strConfigKind:="SCHEMA" _
                                                          , dtConf:=ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0) _
                                                          , drAry:=drwSCONF) Then

                                ''''帳票パス情報が設定されているか？
                                If Not IsDBNull(drwSCONF(0).Item("VALUE")) Then
                                    strPath = CType(drwSCONF(0).Item("VALUE"), String)
                                    ''レポート帳票サーバパス設定
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strPath)
                                End If
                            End If
                        ElseIf rbo_Jyuryo.Checked = True Then
                            ''''レポート定義ファイルが存在するか？
                            If ITZ99Z.p_ITZ09E.GetConfInfo(strScreen:="REPORT" _
                                                          , strEntryID:=strReportID_jyuryo _
                                                          , strConfigKind:="SCHEMA" _
                                                          , dtConf:=ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0) _
                                                          , drAry:=drwSCONF) Then

                                ''''帳票パス情報が設定されているか？
                                If Not IsDBNull(drwSCONF(0).Item("VALUE")) Then
                                    strPath = CType(drwSCONF(0).Item("VALUE"), String)
                                    ''レポート帳票サーバパス設定
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strPath)
                                End If
                            End If
                        End If

                        ''ヘッダー部
                        strSTART_DT = Format(CDate(dtp_NOU_ST.Text), "yyyy/MM/dd")
                        ' CDate parses the picker text and Format rebuilds it with a four-digit
                        ' year, so month 3, day 5 become 03/05; these strings go into rows, while
                        ' the queries reformat the same picker text as yyyyMMdd.
                        strEND_DT = Format(CDate(dtp_NOU_end.Text), "yyyy/MM/dd")

                        ' The report path is checked before the schema path, so when both are
                        ' missing only message code 3 appears; the builders run only when both
                        ' paths are non-empty.
                        If strReportPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                            GoTo LP_EXIT
                        ElseIf strSchemaPath = String.Empty Then
                            ' Message code 4 is also what the builders show when the schema file
                            ' cannot be read.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            GoTo LP_EXIT
                        Else
                            ' Each builder reloads dsTemp and returns False on a schema read
                            ' error, a failed OpenReader or zero rows; the schema and zero-row
                            ' cases have already shown their messages, so this only exits.
                            If rbo_Sai.Checked Then
                                If LPblnCreateDS_Sai() = False Then
                                    ''データ編集に失敗したらリターン
                                    GoTo LP_EXIT
                                End If
                            ElseIf rbo_Henpin.Checked Then
                                If LPblnCreateDS_Henpin() = False Then
                                    ''データ編集に失敗したらリターン
                                    GoTo LP_EXIT
                                End If
                            ElseIf rbo_Jyuryo.Checked Then
                                If LPblnCreateDS_Jyuryo() = False Then
                                    ''データ編集に失敗したらリターン
                                    GoTo LP_EXIT
                                End If
                            End If

                            ''''自身を不活性化
                            Me.Enabled = False

                            ' The form was disabled just before this, so it takes no input while
                            ' the report object is prepared and shown; LP_EXIT turns it back on.
                            objCrpt = New ITZP.ClsITZ014(ITZ99Z)
                            If rbo_Sai.Checked Then
                                ' PrepareReport receives the combined report path, the report ID
                                ' and the freshly filled dsTemp; on False the click shows message
                                ' code 3, and LP_EXIT still disposes the object.
                                If DirectCast(objCrpt, ITZP.ClsITZ014).PrepareReport(strReportPath, strReportID_sai, dsTemp) = False Then
                                    ''''レポート出力 ＝ Falseの場合、 エラーメッセージを発生し処理終了
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                                    GoTo LP_EXIT
                                End If
                            ElseIf rbo_Henpin.Checked Then
                                If DirectCast(objCrpt, ITZP.ClsITZ014).PrepareReport(strReportPath, strReportID_henpin, dsTemp) = False Then
                                    ''''レポート出力 ＝ Falseの場合、 エラーメッセージを発生し処理終了
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                                    GoTo LP_EXIT
                                End If
                            ElseIf rbo_Jyuryo.Checked Then
                                If DirectCast(objCrpt, ITZP.ClsITZ014).PrepareReport(strReportPath, strReportID_jyuryo, dsTemp) = False Then
                                    ''''レポート出力 ＝ Falseの場合、 エラーメッセージを発生し処理終了
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                                    GoTo LP_EXIT
                                End If
                            End If

                            ' Index 3 shows the report object modally by casting it to Form; index
                            ' 2 prints directly. Both paths then apply the same stamping rule.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then    ''工程No:107(プレビュー)
                                ''''プレビューを表示
                                DirectCast(objCrpt, Form).ShowDialog()
                                ' The issue time is written only when ITZ99Z.p_ITZ014_IsPrinted is
                                ' True after the dialog closes; when the flag is False, no table
                                ' is changed.
                                If ITZ99Z.p_ITZ014_IsPrinted Then
                                    If rbo_Sai.Checked Then
                                        ' An update failure only shows message code 91 with a
                                        ' list-specific text; the click still ends normally
                                        ' through LP_EXIT, and the printed output stands.
                                        If LPblnUpd_SAI() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=91, strErrMessage:="差異リスト発行日時の更新に失敗しました。", strFormText:=Me.Text)
                                        End If
                                    ElseIf rbo_Henpin.Checked Then
                                        If LPblnUpdHPH() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=91, strErrMessage:="返品リスト発行日時の更新に失敗しました。", strFormText:=Me.Text)
                                        End If
                                    ElseIf rbo_Jyuryo.Checked Then
                                        If LPblnUpdJRH() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=91, strErrMessage:="受領リスト発行日時の更新に失敗しました。", strFormText:=Me.Text)
                                        End If
                                    End If
                                End If
                            Else
                                ''''印刷実行
                                DirectCast(objCrpt, ITZP.ClsITZ014).PrintReport()
                                ' Same flag check as on the preview path, read after PrintReport
                                ' returns.
                                If ITZ99Z.p_ITZ014_IsPrinted Then
                                    If rbo_Sai.Checked Then
                                        If LPblnUpd_SAI() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=91, strErrMessage:="差異リスト発行日時の更新に失敗しました。", strFormText:=Me.Text)
                                        End If
                                    ElseIf rbo_Henpin.Checked Then
                                        If LPblnUpdHPH() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=91, strErrMessage:="返品リスト発行日時の更新に失敗しました。", strFormText:=Me.Text)
                                        End If
                                    ElseIf rbo_Jyuryo.Checked Then
                                        If LPblnUpdJRH() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=91, strErrMessage:="受領リスト発行日時の更新に失敗しました。", strFormText:=Me.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                End Select

            ' Any other sender returns at once, leaving Enabled and the button state as they were.
            Case Else
                Exit Sub
        End Select

' Every print-path exit lands here, including validation and lookup failures where the form was
' never disabled; setting Enabled to True then changes nothing.
LP_EXIT:

        ''''自身を活性化
        Me.Enabled = True

        ' Dispose runs only when the report object was created, which happens only after a
        ' successful data build.
        If Not IsNothing(objCrpt) Then
            DirectCast(objCrpt, ITZP.ClsITZ014).Dispose()
        End If


        ''ボタン制御
        LP_SetDisplayStatus()

    End Sub

#End Region

#Region "差異リスト"
    '-------------------------------------------------------------------------------
    ' 機能 : レポートデータセット作成
    '--------------------------------------------------------------------------------
    Public Function LPblnCreateDS_Sai() As Boolean
        Dim strSQL As String = ""
        Dim drwTemp As DataRow
        Dim intCntr As Integer = 0

        ' Dropping the previous DataSet before reading the schema keeps rows from an earlier click
        ' out of this report.
        dsTemp = Nothing
        dsTemp = New DataSet

        Try
            ' ReadXmlSchema creates the table and RBP001_ columns that the loop writes into; if
            ' the file cannot be read, the user gets message code 4 and the log records the method
            ' name, the path and the exception text.
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            ITZ99Z.WriteLog(New String() {Me.Text, "LPblnCreateDS_Sai", "スキーマパス=" & strSchemaPath, ex.Message})
            Return False
        End Try

        ' The UNION joins the two tables in both directions. The first half starts from JRH rows
        ' whose NOU_DT is in the period and attaches matching SHM rows; the second starts from SHM
        ' rows whose KEN_DT is in the period and attaches matching JRH rows. A slip found only in
        ' JRH yields null S_ and KEN_DT columns, one found only in SHM yields null J_ and NOU_DT
        ' columns, and a pair returned identically by both halves collapses to one row.
        strSQL = "SELECT " & vbCrLf
        strSQL = strSQL & " SHM_b.SHM_KEN_DT as KEN_DT, " & vbCrLf
        strSQL = strSQL & " JRH_a.JRH_NOU_DT as NOU_DT, " & vbCrLf
        strSQL = strSQL & " JRH_a.JRH_MSE_CD as J_MSE_CD, " & vbCrLf
        strSQL = strSQL & " SHM_b.SHM_MSE_CD as S_MSE_CD, " & vbCrLf
        strSQL = strSQL & " JRH_a.JRH_DEN_NO as J_DEN_NO, " & vbCrLf
        strSQL = strSQL & " SHM_b.SHM_DEN_NO as S_DEN_NO, " & vbCrLf
        strSQL = strSQL & " JRH_a.JRH_GEN_KEI as GEN_KEI, " & vbCrLf
        strSQL = strSQL & " SHM_b.SHM_SH_GAK as SH_GAK, " & vbCrLf
        strSQL = strSQL & " SHM_b.SHM_SH_SGN as SH_SGN, " & vbCrLf
        strSQL = strSQL & " SHM_b.SHM_SH_NAIYO as SH_NAIYO " & vbCrLf
        ' Single quotes in the session codes are doubled so they stay inside the string literal;
        ' the picker dates are inserted as bare eight-digit yyyyMMdd numbers.
        strSQL = strSQL & " FROM (select * from ITTJRH where (ITTJRH.JRH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_NOU_DT >= " & Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_NOU_DT <= " & Format(CDate(dtp_NOU_end.Text), "yyyyMMdd") & vbCrLf
        ' The period and deletion-flag filters sit inside the derived table, so they limit only
        ' the driving JRH side; joined SHM rows are matched on vendor, store, chain and slip
        ' number alone.
        strSQL = strSQL & " AND ITTJRH.JRH_DEL_F = 0 )) JRH_a " & vbCrLf
        strSQL = strSQL & " LEFT JOIN ITTSHM SHM_b ON " & vbCrLf
        strSQL = strSQL & " (JRH_a.JRH_TRI_CD = SHM_b.SHM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (JRH_a.JRH_MSE_CD = SHM_b.SHM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (JRH_a.JRH_SYA_CD = SHM_b.SHM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " AND (JRH_a.JRH_DEN_NO = SHM_b.SHM_DEN_NO) " & vbCrLf

        strSQL = strSQL & " UNION SELECT " & vbCrLf
        strSQL = strSQL & " SHM_c.SHM_KEN_DT as KEN_DT, " & vbCrLf
        strSQL = strSQL & " JRH_d.JRH_NOU_DT as NOU_DT, " & vbCrLf
        strSQL = strSQL & " JRH_d.JRH_MSE_CD as J_MSE_CD, " & vbCrLf
        strSQL = strSQL & " SHM_c.SHM_MSE_CD as S_MSE_CD, " & vbCrLf
        strSQL = strSQL & " JRH_d.JRH_DEN_NO as J_DEN_NO, " & vbCrLf
        strSQL = strSQL & " SHM_c.SHM_DEN_NO as S_DEN_NO, " & vbCrLf
        strSQL = strSQL & " JRH_d.JRH_GEN_KEI as GEN_KEI, " & vbCrLf
        strSQL = strSQL & " SHM_c.SHM_SH_GAK as SH_GAK, " & vbCrLf
        strSQL = strSQL & " SHM_c.SHM_SH_SGN as SH_SGN, " & vbCrLf
        strSQL = strSQL & " SHM_c.SHM_SH_NAIYO as SH_NAIYO " & vbCrLf
        ' Mirror of the first half with SHM as the driving table, filtered by KEN_DT instead of
        ' NOU_DT.
        strSQL = strSQL & " FROM (select * from ITTSHM  where (ITTSHM.SHM_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSHM.SHM_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSHM.SHM_KEN_DT >= " & Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTSHM.SHM_KEN_DT <= " & Format(CDate(dtp_NOU_end.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTSHM.SHM_DEL_F = 0 )) SHM_c " & vbCrLf
        strSQL = strSQL & " LEFT JOIN ITTJRH JRH_d ON " & vbCrLf
        strSQL = strSQL & " (JRH_d.JRH_TRI_CD = SHM_c.SHM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (JRH_d.JRH_MSE_CD = SHM_c.SHM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (JRH_d.JRH_SYA_CD = SHM_c.SHM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " AND (JRH_d.JRH_DEN_NO = SHM_c.SHM_DEN_NO) " & vbCrLf

        ' The ORDER BY uses the output aliases and sorts the combined UNION result by KEN_DT, then
        ' NOU_DT, store and slip number.
        strSQL = strSQL & " ORDER BY KEN_DT,NOU_DT,J_MSE_CD,J_DEN_NO "

        With ITO99Z.p_ITZ09D
            ' OpenReader leaves the reader in p_oleRdr; on False this method returns without a
            ' message of its own.
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                Return False
            End If

            Do Until .p_oleRdr.Read = False
                drwTemp = dsTemp.Tables(0).NewRow

                ' Null dates, which come from the side that is missing from the join, become empty
                ' text; other dates go through EditDateSrash from their string form.
                If IsDBNull(.p_oleRdr.Item("KEN_DT")) Then
                    drwTemp.Item("RBP001_KEN_DT") = ""
                Else
                    drwTemp.Item("RBP001_KEN_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "KEN_DT"))
                End If
                If IsDBNull(.p_oleRdr.Item("NOU_DT")) Then
                    drwTemp.Item("RBP001_NOU_DT") = ""
                Else
                    drwTemp.Item("RBP001_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "NOU_DT"))
                End If

                ' J_ columns come from JRH and S_ columns from SHM, so on a one-sided row only one
                ' of each pair has a database value.
                drwTemp.Item("RBP001_J_MSE_CD") = .GetString(.p_oleRdr, "J_MSE_CD")
                drwTemp.Item("RBP001_S_MSE_CD") = .GetString(.p_oleRdr, "S_MSE_CD")
                drwTemp.Item("RBP001_J_DEN_NO") = .GetString(.p_oleRdr, "J_DEN_NO")
                drwTemp.Item("RBP001_S_DEN_NO") = .GetString(.p_oleRdr, "S_DEN_NO")
                drwTemp.Item("RBP001_GEN_KEI") = .GetDouble(.p_oleRdr, "GEN_KEI")
                drwTemp.Item("RBP001_SH_NAIYO") = .GetString(.p_oleRdr, "SH_NAIYO")
                drwTemp.Item("RBP001_SH_SGN") = .GetString(.p_oleRdr, "SH_SGN")
                ' The sign column decides the sign of the amount: with SH_SGN "-" and SH_GAK 1200
                ' the row gets -1200, while any other sign text keeps 1200.
                If drwTemp.Item("RBP001_SH_SGN") = "-" Then
                    drwTemp.Item("RBP001_SH_GAK") = (0 - .GetDouble(.p_oleRdr, "SH_GAK"))
                Else
                    drwTemp.Item("RBP001_SH_GAK") = .GetDouble(.p_oleRdr, "SH_GAK")
                End If
                ' The same period strings are put on every row.
                drwTemp.Item("RBP001_START_DT") = strSTART_DT
                drwTemp.Item("RBP001_END_DT") = strEND_DT

                ' intCntr counts the added rows and is used only for the empty check after the
                ' loop.
                intCntr += 1
                dsTemp.Tables(0).Rows.Add(drwTemp)
            Loop
            ' The reader is closed before the empty check, so both the zero-row return and the
            ' success return release it.
            .p_oleRdr.Close()
            .p_oleRdr = Nothing

            ''''対象データがない場合、メッセージ出力
            If intCntr = 0 Then
                ' With no rows, message code 10 is shown and False stops the handler before any
                ' report object is built.
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Return False
            End If
        End With

        Return True
    End Function
#End Region

#Region "返品"
    '-------------------------------------------------------------------------------
    ' 機能 : レポートデータセット作成
    '--------------------------------------------------------------------------------
    Public Function LPblnCreateDS_Henpin() As Boolean

        Dim strSQL As String = ""
        Dim drwTemp As DataRow
        Dim intCntr As Integer = 0

        ' Starts from an empty DataSet shaped by the RBP002 schema, as in the Sai builder.
        dsTemp = Nothing
        dsTemp = New DataSet

        Try
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            ITZ99Z.WriteLog(New String() {Me.Text, "LPblnCreateDS_Henpin", "スキーマパス=" & strSchemaPath, ex.Message})
            Return False
        End Try

        ' Header rows join their detail rows on five keys, including the return date, so the
        ' reader yields one row per detail line; a header without details still yields one row,
        ' with null SIGN and GEN_GAK.
        strSQL = "SELECT " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_HEN_DT as HEN_DT, " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_DEN_NO as DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_DEN_KBN as DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_DEN_SYU as DEN_SYU, " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_BUN_CD as BUN_CD, " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_MSE_CD as MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_MSE_NM as MSE_NM, " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_SYA_CD as SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_TRI_CD as TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_TRI_NM as TRI_NM1, " & vbCrLf
        strSQL = strSQL & " ITTHPH.HPH_RIYU_NM as RIYU_NM, " & vbCrLf
        strSQL = strSQL & " ITTHPM.HPM_SIGN as SIGN, " & vbCrLf
        strSQL = strSQL & " ITTHPM.HPM_GEN_GAK as GEN_GAK " & vbCrLf
        strSQL = strSQL & " FROM ITTHPH LEFT JOIN ITTHPM ON" & vbCrLf
        strSQL = strSQL & " (ITTHPH.HPH_TRI_CD = ITTHPM.HPM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTHPH.HPH_MSE_CD = ITTHPM.HPM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTHPH.HPH_SYA_CD = ITTHPM.HPM_SYA_CD)" & vbCrLf
        strSQL = strSQL & " AND (ITTHPH.HPH_DEN_NO = ITTHPM.HPM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " AND (ITTHPH.HPH_HEN_DT = ITTHPM.HPM_HEN_DT) " & vbCrLf

        ' All filters apply to the header table: chain and vendor from the session, HEN_DT between
        ' the picker dates as yyyyMMdd, and only headers whose deletion flag is 0.
        strSQL = strSQL & " WHERE ITTHPH.HPH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTHPH.HPH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTHPH.HPH_HEN_DT >= " & Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTHPH.HPH_HEN_DT <= " & Format(CDate(dtp_NOU_end.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTHPH.HPH_DEL_F = 0 " & vbCrLf

        ' The loop groups by return date, store and slip number, so this ordering must keep all
        ' lines of one slip next to each other; HPM_GYO_NO only fixes the line order within a slip.
        strSQL = strSQL & " ORDER BY ITTHPH.HPH_HEN_DT,ITTHPH.HPH_MSE_CD,ITTHPH.HPH_DEN_NO,ITTHPM.HPM_GYO_NO"

        ' These hold the header values of the slip whose row is still pending, and dblGEN_KEI
        ' holds the running signed total of that slip's detail amounts.
        Dim strHEN_DT As String
        Dim strMSE_CD As String
        Dim strTRI_CD As String
        Dim strMSE_NM As String
        Dim strTRI_NM As String
        Dim strDEN_KBN As String
        Dim strDEN_SYU As String
        Dim strDEN_NO As String
        Dim strRIYU_NM As String
        Dim strBUN_CD As String
        Dim strSYA_CD As String
        Dim dblGEN_KEI As Double


        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                Return False
            End If

            Do Until .p_oleRdr.Read = False

                ' The first row only saves header values and starts a row; nothing is added to the
                ' table until the return date, store or slip number changes or the loop ends.
                If intCntr = 0 Then '1行目の値を退避
                    drwTemp = dsTemp.Tables(0).NewRow()         ''新規行の作成
                    ' A return date of 0 is stored as empty text; the break test below applies the
                    ' same rule, so both sides of the comparison match in form.
                    If .p_oleRdr.Item("HEN_DT") = 0 Then
                        strHEN_DT = ""
                    Else
                        strHEN_DT = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "HEN_DT"))
                    End If
                    strBUN_CD = .GetString(.p_oleRdr, "BUN_CD")
                    strSYA_CD = .GetString(.p_oleRdr, "SYA_CD")
                    strMSE_CD = .GetString(.p_oleRdr, "MSE_CD")
                    strTRI_CD = .GetString(.p_oleRdr, "TRI_CD")
                    strMSE_NM = .GetString(.p_oleRdr, "MSE_NM")
                    strTRI_NM = .GetString(.p_oleRdr, "TRI_NM1")
                    strDEN_KBN = .GetString(.p_oleRdr, "DEN_KBN")
                    strDEN_SYU = .GetString(.p_oleRdr, "DEN_SYU")
                    strRIYU_NM = .GetString(.p_oleRdr, "RIYU_NM")
                    ' DEN_NO, MSE_CD and HEN_DT saved here are the keys that the break test
                    ' compares with on later rows.
                    strDEN_NO = .GetString(.p_oleRdr, "DEN_NO")
                ElseIf (intCntr <> 0) And ((strDEN_NO <> .GetString(.p_oleRdr, "DEN_NO")) _
                    Or (strMSE_CD <> .GetString(.p_oleRdr, "MSE_CD")) _
                    Or (strHEN_DT <> If(CBool(.p_oleRdr.Item("HEN_DT") = 0), "", ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "HEN_DT"))))) Then    '前行と返品日・店舗・伝票番号のいずれかが違えば、別伝票として行ｾｯﾄ
                    ' On a change of slip, the pending row gets the saved header and total and is
                    ' added; then the current row's header is saved, the total reset and a fresh
                    ' row started. Example: slip A lines +100 and -30 give 70; the first line of
                    ' slip B adds A with 70, resets to 0, and then adds B's own amount below. Only
                    ' return date, store and slip number cause a break, so a slip's other header
                    ' fields come from its first line.
                    drwTemp.Item("RBP002_HEN_DT") = strHEN_DT
                    drwTemp.Item("RBP002_BUN_CD") = strBUN_CD
                    drwTemp.Item("RBP002_SYA_CD") = strSYA_CD
                    drwTemp.Item("RBP002_MSE_CD") = strMSE_CD
                    drwTemp.Item("RBP002_TRI_CD") = strTRI_CD
                    drwTemp.Item("RBP002_MSE_NM") = strMSE_NM
                    drwTemp.Item("RBP002_TRI_NM") = strTRI_NM
                    drwTemp.Item("RBP002_DEN_KBN") = strDEN_KBN
                    drwTemp.Item("RBP002_DEN_SYU") = strDEN_SYU
                    drwTemp.Item("RBP002_DEN_NO") = strDEN_NO
                    drwTemp.Item("RBP002_RIYU_NM") = strRIYU_NM
                    drwTemp.Item("RBP002_GEN_KEI") = dblGEN_KEI
                    drwTemp.Item("RBP002_START_DT") = strSTART_DT
                    drwTemp.Item("RBP002_END_DT") = strEND_DT
                    dsTemp.Tables(0).Rows.Add(drwTemp)

                    'ヘッダー部の退避
                    If .p_oleRdr.Item("HEN_DT") = 0 Then
                        strHEN_DT = ""
                    Else
                        strHEN_DT = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "HEN_DT"))
                    End If

                    strBUN_CD = .GetString(.p_oleRdr, "BUN_CD")
                    strSYA_CD = .GetString(.p_oleRdr, "SYA_CD")
                    strMSE_CD = .GetString(.p_oleRdr, "MSE_CD")
                    strTRI_CD = .GetString(.p_oleRdr, "TRI_CD")
                    strMSE_NM = .GetString(.p_oleRdr, "MSE_NM")
                    strTRI_NM = .GetString(.p_oleRdr, "TRI_NM1")
                    strDEN_KBN = .GetString(.p_oleRdr, "DEN_KBN")
                    strDEN_SYU = .GetString(.p_oleRdr, "DEN_SYU")
                    strRIYU_NM = .GetString(.p_oleRdr, "RIYU_NM")
                    strDEN_NO = .GetString(.p_oleRdr, "DEN_NO")

                    '額は初期値
                    dblGEN_KEI = 0

                    ' This new row is not filled until the next break or the end of the loop.
                    drwTemp = dsTemp.Tables(0).NewRow()         ''新規行の作成
                End If

                ' Runs for every reader row, including the first row of a new slip, so a slip's
                ' total starts with its first line; SIGN "-" subtracts GEN_GAK and any other value
                ' adds it.
                If .GetString(.p_oleRdr, "SIGN") = "-" Then
                    dblGEN_KEI = dblGEN_KEI - .GetDouble(.p_oleRdr, "GEN_GAK")
                Else
                    dblGEN_KEI = dblGEN_KEI + .GetDouble(.p_oleRdr, "GEN_GAK")
                End If

                ' Counts reader rows (detail lines), not slips, and also serves as the first-row
                ' flag.
                intCntr += 1
            Loop
            .p_oleRdr.Close()
            .p_oleRdr = Nothing

            ''''対象データがない場合、メッセージ出力
            If intCntr = 0 Then
                ' No rows means no pending row was started, so only the message and False remain.
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Return False
            Else
                ' The last slip never meets a break, so its pending row is filled and added here;
                ' without this block the final slip would be missing from the report.
                drwTemp.Item("RBP002_HEN_DT") = strHEN_DT
                drwTemp.Item("RBP002_BUN_CD") = strBUN_CD
                drwTemp.Item("RBP002_SYA_CD") = strSYA_CD
                drwTemp.Item("RBP002_MSE_CD") = strMSE_CD
                drwTemp.Item("RBP002_TRI_CD") = strTRI_CD
                drwTemp.Item("RBP002_MSE_NM") = strMSE_NM
                drwTemp.Item("RBP002_TRI_NM") = strTRI_NM
                drwTemp.Item("RBP002_DEN_KBN") = strDEN_KBN
                drwTemp.Item("RBP002_DEN_SYU") = strDEN_SYU
                drwTemp.Item("RBP002_DEN_NO") = strDEN_NO
                drwTemp.Item("RBP002_RIYU_NM") = strRIYU_NM
                drwTemp.Item("RBP002_GEN_KEI") = dblGEN_KEI
                drwTemp.Item("RBP002_START_DT") = strSTART_DT
                drwTemp.Item("RBP002_END_DT") = strEND_DT

                dsTemp.Tables(0).Rows.Add(drwTemp)

                Return True
            End If
        End With

    End Function
#End Region

#Region "受領"
    '-------------------------------------------------------------------------------
    ' 機能 : レポートデータセット作成
    '--------------------------------------------------------------------------------
    Public Function LPblnCreateDS_Jyuryo() As Boolean
        Dim strSQL As String = ""
        Dim drwTemp As DataRow
        Dim intCntr As Integer = 0

        dsTemp = Nothing
        dsTemp = New DataSet

        Try
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            ITZ99Z.WriteLog(New String() {Me.Text, "LPblnCreateDS_Jyuryo", "スキーマパス=" & strSchemaPath, ex.Message})
            Return False
        End Try
        ''''''納品書データ取得SQL文の編集
        ''----------SQL FIELD----------
        strSQL = "SELECT count(*) as Cnt, " & vbCrLf
        ' Grouping by slip number, store, vendor and chain gives one row per slip, and MAX picks
        ' one value per group for the other columns. GEN_KEI also uses MAX, not a sum: two lines
        ' of one slip with 500 and 500 yield 500.
        strSQL = strSQL & " MAX(ITTJRH.JRH_NOU_DT) as NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_DEN_NO as DEN_NO, " & vbCrLf
        strSQL = strSQL & " MAX(ITTJRH.JRH_MSE_CD) as MSE_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTJRH.JRH_MSE_NM) as MSE_NM, " & vbCrLf
        strSQL = strSQL & " MAX(ITTJRH.JRH_SYA_CD) as SYA_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTJRH.JRH_BUN_CD) as BUN_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTJRH.JRH_TRI_CD) as TRI_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTJRH.JRH_DEN_KBN) as DEN_KBN, " & vbCrLf
        strSQL = strSQL & " MAX(ITTJRH.JRH_DEN_SYU) as DEN_SYU, " & vbCrLf
        strSQL = strSQL & " MAX(ITTJRH.JRH_TRI_NM) as TRI_NM1, " & vbCrLf
        strSQL = strSQL & " MAX(ITTJRH.JRH_GEN_KEI) as GEN_KEI " & vbCrLf

        ''----------SQL FROM----------
        strSQL = strSQL & " FROM ITTJRH " & vbCrLf

        ''----------SQL WHERE----------
        strSQL = strSQL & " WHERE ITTJRH.JRH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        ' Same chain, vendor, NOU_DT period and deletion filters as LPblnUpdJRH, so the rows
        ' stamped later are the rows listed here.
        strSQL = strSQL & " AND ITTJRH.JRH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_NOU_DT >= " & Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_NOU_DT <= " & Format(CDate(dtp_NOU_end.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_DEL_F = 0 " & vbCrLf

        ''----------SQL GROUP BY----------
        strSQL = strSQL & " GROUP BY ITTJRH.JRH_DEN_NO,ITTJRH.JRH_MSE_CD,ITTJRH.JRH_TRI_CD,ITTJRH.JRH_SYA_CD" & vbCrLf

        ''----------SQL ORDER BY----------
        strSQL = strSQL & " ORDER BY ITTJRH.JRH_TRI_CD,ITTJRH.JRH_MSE_CD,ITTJRH.JRH_DEN_NO,ITTJRH.JRH_SYA_CD"
        ''''''納品書データ取得SQL文の編集
        With ITO99Z.p_ITZ09D
            ' Rows arrive ordered by vendor, store, slip number and chain and are copied
            ' one-to-one into RBP003 rows.
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                Return False
            End If

            Do Until .p_oleRdr.Read = False
                drwTemp = dsTemp.Tables(0).NewRow

                ' A NOU_DT of 0 becomes empty text, like the return date in the Henpin builder.
                If .p_oleRdr.Item("NOU_DT") = 0 Then
                    drwTemp.Item("RBP003_NOU_DT") = ""
                Else
                    drwTemp.Item("RBP003_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "NOU_DT"))
                End If

                drwTemp.Item("RBP003_BUN_CD") = .GetString(.p_oleRdr, "BUN_CD")
                drwTemp.Item("RBP003_SYA_CD") = .GetString(.p_oleRdr, "SYA_CD")
                drwTemp.Item("RBP003_MSE_CD") = .GetString(.p_oleRdr, "MSE_CD")
                drwTemp.Item("RBP003_TRI_CD") = .GetString(.p_oleRdr, "TRI_CD")
                drwTemp.Item("RBP003_MSE_NM") = .GetString(.p_oleRdr, "MSE_NM")
                drwTemp.Item("RBP003_TRI_NM") = .GetString(.p_oleRdr, "TRI_NM1")
                drwTemp.Item("RBP003_DEN_KBN") = .GetString(.p_oleRdr, "DEN_KBN")
                drwTemp.Item("RBP003_DEN_SYU") = .GetString(.p_oleRdr, "DEN_SYU")
                drwTemp.Item("RBP003_DEN_NO") = .GetString(.p_oleRdr, "DEN_NO")
                ' GEN_KEI is read as a Double; the period strings follow, as in the other
                ' builders.
                drwTemp.Item("RBP003_GEN_KEI") = .GetDouble(.p_oleRdr, "GEN_KEI")
                drwTemp.Item("RBP003_START_DT") = strSTART_DT
                drwTemp.Item("RBP003_END_DT") = strEND_DT
                intCntr += 1
                dsTemp.Tables(0).Rows.Add(drwTemp)
            Loop
            .p_oleRdr.Close()
            .p_oleRdr = Nothing

            ''''対象データがない場合、メッセージ出力
            If intCntr = 0 Then
                ' An empty result is handled as in the other builders: message code 10 and False.
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Return False
            End If
        End With
        Return True
    End Function

#End Region

#Region "チェック"
    ''' <summary>
    ''' Runs before any config lookup and shows its own message before returning False, so the
    ''' handler only exits.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean
        ' Only a start later than the end fails; equal dates pass and give a one-day period. The
        ' message text is built from the two label captions.
        If CDate(dtp_NOU_ST.Text) > CDate(dtp_NOU_end.Text) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=90, strErrMessage:=lbl_Start.Text & " <= " & lbl_END.Text & "を指定して下さい", strFormText:=Me.Text)
            Return False
        End If

        ' Makes sure one list is selected, which the If/ElseIf chains in the handler need in order
        ' to set both paths.
        If rbo_Sai.Checked = False And rbo_Henpin.Checked = False And rbo_Jyuryo.Checked = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=90, strErrMessage:="出力リストを選択してください", strFormText:=Me.Text)
            Return False
        End If


        Return True

    End Function
#End Region

#Region "更新-受領"
    Private Function LPblnUpdJRH() As Boolean
        ''---------------------------
        ''　システム日付取得
        ''---------------------------
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then

            ' When the current culture formats the year with fewer than four characters, the stamp
            ' is rebuilt: the yyMMdd text goes through GetSeireki with the first table of
            ' p_dsiTeranConf, six characters from position 3 of the result go through
            ' EditDateSrash, and the time is appended after a space.
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")

        Else
            ' Otherwise the stamp is plain yyyy/MM/dd HH:mm:ss text, quoted into the UPDATE as a
            ' string literal.
            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        Dim strSQL As String = ""

        ' Stamps JRH_JRL_DT on every non-deleted JRH row of the session's chain and vendor whose
        ' NOU_DT lies in the picker period, the same set that the Jyuryo query reads.
        strSQL = "UPDATE ITTJRH SET "
        strSQL = strSQL & " JRH_JRL_DT = '" & strNow & "'"

        ''----------SQL WHERE----------
        strSQL = strSQL & " WHERE ITTJRH.JRH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_NOU_DT >= " & Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_NOU_DT <= " & Format(CDate(dtp_NOU_end.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_DEL_F = 0 " & vbCrLf

        ' Execute's Boolean is passed straight back; the caller shows message code 91 on False.
        If ITO99Z.p_ITZ09D.Execute(strSQL) = True Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "更新 - 返品"
    Private Function LPblnUpdHPH() As Boolean
        ''---------------------------
        ''　システム日付取得
        ''---------------------------
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then

            ' Builds the stamp the same way as LPblnUpdJRH.
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")

        Else
            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        Dim strSQL As String = ""

        ' Stamps HPH_HPL_DT on header rows only, with the same filters as the Henpin query, so the
        ' header of every listed slip gets the time.
        strSQL = "UPDATE ITTHPH SET "
        strSQL = strSQL & " HPH_HPL_DT = '" & strNow & "'"

        ''----------SQL WHERE----------
        strSQL = strSQL & " WHERE ITTHPH.HPH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTHPH.HPH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTHPH.HPH_HEN_DT >= " & Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTHPH.HPH_HEN_DT <= " & Format(CDate(dtp_NOU_end.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTHPH.HPH_DEL_F = 0 " & vbCrLf

        ' Returns Execute's result unchanged.
        If ITO99Z.p_ITZ09D.Execute(strSQL) = True Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "更新 - 差異"
    Private Function LPblnUpd_SAI() As Boolean
        ''---------------------------
        ''　システム日付取得
        ''---------------------------
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then

            ' Builds the stamp the same way as LPblnUpdJRH.
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")

        Else
            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        Dim strSQL As String = ""

        ' Stamps SHM_SAIL_DT on SHM rows whose KEN_DT is in the period, the driving rows of the
        ' Sai query's second half; JRH rows get no stamp, and SHM rows reached only through the
        ' JRH half with a KEN_DT outside the period are not stamped either.
        strSQL = "UPDATE ITTSHM SET "
        strSQL = strSQL & " SHM_SAIL_DT = '" & strNow & "'"

        ''----------SQL WHERE----------
        strSQL = strSQL & " WHERE ITTSHM.SHM_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSHM.SHM_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSHM.SHM_KEN_DT >= " & Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTSHM.SHM_KEN_DT <= " & Format(CDate(dtp_NOU_end.Text), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTSHM.SHM_DEL_F = 0 " & vbCrLf

        ' Returns Execute's result unchanged.
        If ITO99Z.p_ITZ09D.Execute(strSQL) = True Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

End Class
