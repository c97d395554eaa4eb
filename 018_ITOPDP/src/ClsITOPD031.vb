' Shows a form where the user picks a shipping timestamp from a combo box and then previews or
' prints a report of the matching header and detail records. On load it applies form settings from
' configuration under system ID ITOPD and subsystem ITOPD03, hides two toolbar buttons, fills the
' combo with the distinct non-zero DNH_SHS_DT values for the current chain and vendor codes, and
' writes a start entry to the operation history. A preview or quick-print click checks the combo,
' resolves the report and schema paths from the system configuration under strReportID, builds
' dsTemp through LPblnCreateDS and hands it to a ClsITZ014 report object. strSchemaPath must be
' set before LPblnCreateDS runs, and PrintReport reuses whatever dsTemp the last build left.
' Closing drops the configuration data and writes an end entry to the history.
Imports ITZP
Imports ITOP
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports ITYP

Partial Public Class ClsITOPD031
    Inherits ClsITZ013
#Region "私有メンバー"
    ''' <summary>
    ''' Shared helper object used for configuration, messages, logging, database reads and the chain
    ''' and vendor codes that scope both queries in this form.
    ''' </summary>
    Private ITZ99Z As ClsITZ99Z
    Private ITOPD099 As ClsITOPD099
    Private ITO99Z As ClsITO99Z
    ''' <summary>
    ''' Full report file path, filled from the REPORT entry of the configuration; the toolbar
    ''' handler resets it to empty before the lookup, so an empty value there means the entry was
    ''' missing or null.
    ''' </summary>
    Private strReportPath As String
#End Region

#Region "パブリックメンバー"
    ''' <summary>
    ''' Key under which both the report file and the schema file are looked up in the REPORT section
    ''' of the system configuration, and the ID passed to PrepareReport.
    ''' </summary>
    Public strReportID As String = "RPTOPD001"
    ''' <summary>
    ''' Report data built by LPblnCreateDS; its table 0 and columns come from the schema file, and
    ''' PrintReport prints whatever this holds at the time.
    ''' </summary>
    Public dsTemp As New DataSet
    Public drTemp As DataRow
    ''' <summary>
    ''' Full schema path, filled by the toolbar handler before LPblnCreateDS loads it; a load
    ''' failure is caught there and reported with message 4.
    ''' </summary>
    Public strSchemaPath As String
#End Region

#Region "定数"

    'システムID
    Private Const strSysID As String = "ITOPD"
    'サブシステムID
    Private Const strSysSubID As String = "ITOPD03"

#End Region


    ''' <summary>
    ''' Applies configuration first so the form and the date label take their configured properties
    ''' before the buttons are hidden and the combo is filled; if the configuration file cannot be
    ''' loaded those property steps are skipped but the rest still runs.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '-------------------------------------------------------------------------------
        '   機能：  フォームロード時
        '   引数：　なし
        '　返値：　なし
        ' 
        '   機能：  フォームロード時に画面内容をコンフィグファイルに基づき表示する
        '   備考：　
        '-------------------------------------------------------------------------------
        If ITZ99Z.p_ITZ09E.GetConfFile(strSysID, strSysSubID) Then
            ' Both calls read the table named after the subsystem ID from the function
            ' configuration loaded just above.
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(strSysSubID, Me, .p_dsFuncConf.Tables(strSysSubID))            'フォーム用コンフィグの取得
                .SetCtlProp(Me.Name, Me.lblSyoriDate, .p_dsFuncConf.Tables(strSysSubID))
            End With
        End If

        'ボタンの状態設定
        LP_SetDisplayStatus()

        '画面初期化設定
        LP_InitForm()
        ' Repaints after initialisation, then logs the start using the form name together with the
        ' chain and vendor codes and names.
        Me.Refresh()
        'フォームロード処理ーログ
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    ''' <summary>
    ''' Has no body, so this form never cancels a close.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        '-------------------------------------------------------------------------------
        '   機能：  フォームクロージング時
        '   引数：　
        '   返値：　
        ' 
        '   機能：  処理をキャンセルする場合
        '           e.Cancelプロパティを「True」にする
        '-------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Frees the configuration loaded in OnLoad, then logs the end under a name taken from the
    ''' caption.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        '-------------------------------------------------------------------------------
        '   機能：  フォームクロージング時
        '   引数：　なし
        '　返値：　なし
        '   
        '   機能：  フォームコンフィグを破棄する
        '   備考：　
        '-------------------------------------------------------------------------------
        Dim strProcName As String            'プロシージャ名

        'コンフィグデータセットを開放
        ITZ99Z.p_ITZ09E.DropConfData(strSysID, strSysSubID)

        'プロシジャ名を抽出
        If Me.Text.IndexOf("(") > -1 Then
            ' Keeps the caption text before the first "(" as the log name; for a caption of
            ' "Report (ABC)" the name is "Report " with its trailing space kept.
            strProcName = Me.Text.Split(CType("(", Char))(0)
        Else
            ' Falls back to the control name when the caption has no "(".
            strProcName = Me.Name
        End If

        'フォームクローズ処理ーログ
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       strProcName, strProcName & "終了")
    End Sub

    ''' <summary>
    ''' Called on load and again after every click on the main toolbar, so the Home and Save buttons
    ''' are hidden again whatever happened during the click.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()
        '-------------------------------------------------------------------------------
        '   機能：  ボタン等の表示、非表示、使用、不使用を設定する。
        '   引数：  なし
        '　返値：　なし
        '   
        '   機能：  ボタン等の表示、非表示、使用、不使用を設定する
        '   備考：　
        '-------------------------------------------------------------------------------

        tbbHome.Visible = False
        tbbHome.ToolTipText = ""
        tbbSave.Visible = False
        tbbSave.ToolTipText = ""
    End Sub

    ''' <summary>
    ''' Only fills the date combo; the combo's contents decide which timestamps the user can report
    ''' on.
    ''' </summary>
    Private Sub LP_InitForm()
        '-------------------------------------------------------------------------------
        '   機能：  画面項目の初期化を行う
        '   引数：　なし
        '　返値：　なし
        '   
        '   機能：  該当エンティティのレコードが存在する場合のみ処理を行う
        '   備考：
        '-------------------------------------------------------------------------------

        '**********コントロールの初期化
        Call LPblnSetcboDate()
    End Sub

    ''' <summary>
    ''' Both toolbars share this handler and are told apart by control name, so renaming either
    ''' control stops its clicks from being handled.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        '-------------------------------------------------------------------------------
        '   機能：   ツールバーボタンが押された時に実行される
        '   引数：   sender：Object  　：常に送信側のツールバー 
        '            e：ToolBarButtonClickEventArgs 
        '   返値：   なし
        '   機能：   押されたボタンの処理を実行する
        '   備考：　　　　　
        '-------------------------------------------------------------------------------

        Dim StrTemp As String = ""
        Dim o As Object
        Dim drRec() As DataRow

        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                ' Buttons are matched by position, so reordering them changes which action runs:
                ' index 3 opens a preview dialog and index 2 prints straight away.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 2, 3   'プレビュー
                        ' Stops at a blank date before any configuration lookup is made.
                        If LPblnDataCheck() = False Then
                            Exit Select
                        End If

                        '帳票パスの取得（読込みパス）
                        strReportPath = String.Empty
                        ' Looks up the REPORT file name for strReportID and joins it to the base
                        ' report folder; a missing entry or a null VALUE leaves the path empty.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drRec) = True Then
                            If IsDBNull(drRec(0)("VALUE")) = False Then
                                StrTemp = CStr(drRec(0)("VALUE"))
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, StrTemp)
                            End If
                        End If

                        'スキーマパスの取得
                        strSchemaPath = String.Empty
                        ' Same lookup for the SCHEMA entry, joined to the base schema folder;
                        ' strSchemaPath must be set here because LPblnCreateDS reads it.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drRec) = True Then
                            If IsDBNull(drRec(0)("VALUE")) = False Then
                                StrTemp = CStr(drRec(0)("VALUE"))
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, StrTemp)
                            End If
                        End If

                        '帳票パスが未定義の場合エラー
                        If strReportPath = String.Empty Then
                            ' Message 3 is shown both for a missing report path and for a failed
                            ' PrepareReport.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(3, Nothing, Me.Text)
                            Exit Select
                        End If

                        'スキーマパスが未定義の場合エラー
                        If strSchemaPath = String.Empty Then
                            ' Message 4 is also what LPblnCreateDS shows when the schema file
                            ' cannot be loaded.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                            Exit Select
                        End If

                        'データセットの作成処理
                        If LPblnCreateDS("") = False Then
                            ' An empty date argument was passed, so LPblnCreateDS reads the combo
                            ' text; it has already shown its own message when it returns False.
                            Exit Select
                        End If

                        Enabled = False '非活性の場合、プレビュー画面にフォーカスが設定されない。
                        'プレビュー用の帳票オブジェクト生成
                        o = New ClsITZ014(ITZ99Z)
                        'プレビュー画面に渡すデータセット設定、プレビュー呼出し
                        If CType(o, ClsITZ014).PrepareReport(strReportPath, strReportID, CType(dsTemp, DataSet)) = False Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(3, Nothing, Me.Text)
                            Exit Select
                        Else
                            ' The button index is compared again to choose between showing the
                            ' report in a dialog and printing it without one.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then 'プレビュー
                                'プレビュー帳票表示
                                CType(o, ClsITZ014).ShowDialog()
                            Else 'クイック
                                '帳票印刷
                                CType(o, ClsITZ014).PrintReport()
                            End If
                        End If
                End Select

                ' Runs after the inner Select for every main-toolbar click, including each early
                ' Exit Select, so the form is re-enabled whether or not the report ran.
                Enabled = True

                '帳票オブジェクトの破棄
                If IsNothing(o) = False Then
                    ' o stays Nothing when the click exits before the report object is created, so
                    ' it is only disposed when one was made.
                    CType(o, Component).Dispose()
                End If
                LP_SetDisplayStatus()
        End Select
    End Sub

    'データセットの設定処理
    Public Function LPblnCreateDS(Optional ByVal SyioriDate As String = "") As Boolean

        ' Rebuilds dsTemp from scratch: loads the schema, runs the header and detail query for the
        ' chosen timestamp and copies each reader row into a new table-0 row; returns True only
        ' when at least one row was added.
        Dim strSQL As String
        Dim drData As DataRow
        Dim iCount As Integer = 0
        Dim dtSyoriDate As Date

        ' A new data set is made on each call so rows from an earlier build are not mixed into
        ' this one.
        dsTemp = Nothing
        dsTemp = New DataSet

        Try
            ' The schema gives table 0 and its RA032_ columns; every column name assigned in the
            ' loop below must exist there.
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", "スキーマパス=" & strSchemaPath, ex.Message)
            Return False
        End Try

        ' An empty argument means the timestamp comes from the combo; otherwise the argument is
        ' parsed with CDate, which throws on text that is not a date.
        If SyioriDate = "" Then
            dtSyoriDate = CDate(Me.cboSyoriDate.Text)
        Else
            dtSyoriDate = CDate(SyioriDate)
        End If

        strSQL = "select "
        strSQL = strSQL & " ITTDNH.DNH_RCV_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD, " & vbCrLf
        ' The three name parts are joined with spaces into one DNH_TRI_NM column inside the SQL
        ' itself, using the & operator of the query dialect.
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 as DNH_TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SYA_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_HAT_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BUN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DAT_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BIN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_URI_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BIKO, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR4, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR5, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM1, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM2, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM4, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM5, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GYO_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_IRO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_SIZ, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_IRISU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TANI, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HTN_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BAI_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BAI_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_KPN_RYU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_HTN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_GEN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_BAI, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_OPT, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_GNK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_BIK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR3, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR4, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR5, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM1, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM2, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM3, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM4, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM5 " & vbCrLf

        '       【出荷明細】
        strSQL = strSQL & " from ITTDNH left join ITTDNM " & vbCrLf
        ' The left join keeps header rows with no matching detail; all seven keys must match for a
        ' detail row to join, and a header without details gives one row whose DNM_ columns are
        ' null.
        strSQL = strSQL & " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        ' Single quotes in the chain and vendor codes are doubled so the values stay inside their
        ' string literals.
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Header timestamps are compared with the chosen one as formatted text, not as date
        ' values.
        strSQL = strSQL & " And FORMAT(ITTDNH.DNH_SHS_DT,'yyyy/MM/dd HH:MM:SS') = "
        strSQL = strSQL & "Format(CDATE('" & CStr(dtSyoriDate) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
        ' Deleted headers are left out, the same filter used when filling the combo.
        strSQL = strSQL & " And ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' Ordering by MSE code, document number and line number keeps each document's lines
        ' together and in line order.
        strSQL = strSQL & " order by ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO " & vbCrLf

        strSQL = strSQL & ""

        ' Uses the shared reader p_oleRdr; it is closed and set to Nothing on both the success and
        ' the failure path.
        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) = True Then
            Do While ITZ99Z.p_ITZ09D.p_oleRdr.Read()
                drData = dsTemp.Tables(0).NewRow()

                'ITTDRF 出荷B3変数
                drData("RA032_RCV_DT") = ITZ99Z.p_ITZ09D.GetDate(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_RCV_DT") '登録年月日
                drData("RA032_TRI_CD") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_TRI_CD") '取引先コード
                drData("RA032_TRI_NM") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_TRI_NM") '取引先名
                drData("RA032_SYA_CD") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_SYA_CD") '写真帳コード
                drData("RA032_SYA_NM") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_SYA_NM") '写真帳名
                drData("RA032_DEN_JH") = ""
                ' Null or zero dates become empty text; other values are converted to text and
                ' passed to EditDateSrash for display.
                If IsDBNull(ITZ99Z.p_ITZ09D.p_oleRdr("DNH_TNH_DT")) OrElse ITZ99Z.p_ITZ09D.p_oleRdr("DNH_TNH_DT") = 0 Then
                    drData("RA032_NOU_DT") = ""
                Else
                    drData("RA032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(ITZ99Z.p_ITZ09D.p_oleRdr("DNH_TNH_DT")))
                End If
                If IsDBNull(ITZ99Z.p_ITZ09D.p_oleRdr("DNH_HAT_DT")) OrElse ITZ99Z.p_ITZ09D.p_oleRdr("DNH_HAT_DT") = 0 Then    '発注年月日
                    drData("RA032_HAT_DT") = ""
                Else
                    drData("RA032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(ITZ99Z.p_ITZ09D.p_oleRdr("DNH_HAT_DT")))
                End If
                drData("RA032_MSE_CD") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_MSE_CD") '見積番号
                drData("RA032_BIN") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_BIN") '便
                drData("RA032_MSE_NM") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_MSE_NM") '見積名称
                drData("RA032_DEN_KBN") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_DEN_KBN") '伝票区分
                drData("RA032_BUN_CD") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_BUN_CD") '分野コード
                drData("RA032_DEN_NO") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_DEN_NO") '伝票番号
                drData("RA032_DAT_KBN") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_DAT_KBN") '受信区分
                drData("RA032_URI_KBN") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_URI_KBN") '売上_消費維持
                ' A zero DNH_FIL_NUM4 gives an empty RA032_FIL_CHR3; otherwise the number is
                ' formatted with EditDateSrash like the dates above.
                If ITZ99Z.p_ITZ09D.p_oleRdr("DNH_FIL_NUM4") = 0 Then    '出荷確定時刻
                    drData("RA032_FIL_CHR3") = ""
                Else
                    drData("RA032_FIL_CHR3") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(ITZ99Z.p_ITZ09D.p_oleRdr("DNH_FIL_NUM4")))
                End If

                drData("RA032_FIL_NUM1") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_FIL_NUM1") '会計px振分ｺｰﾄﾞ1
                drData("RA032_FIL_NUM2") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_FIL_NUM2") '会計px振分ｺｰﾄﾞ2
                drData("RA032_FIL_NUM3") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_FIL_NUM3") '会計px振分ｺｰﾄﾞ3
                drData("RA032_FIL_CHR1") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_FIL_CHR1") '備考２
                ' RA032_FIL_CHR2 is read from the detail column DNM_FIL_CHR2, while the fields
                ' around it come from header columns.
                drData("RA032_FIL_CHR2") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_FIL_CHR2") '品番

                'ITTDRG 出荷B4変数
                drData("RA032_GYO_NO") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_GYO_NO") '行Ｎｏ
                drData("RA032_JAN_CD") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_JAN_CD") 'ＪＡＮコード
                drData("RA032_SHO_CD") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_SHO_CD") '商品コード
                drData("RA032_SHO_NM") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_SHO_NM") '商品名
                drData("RA032_SHO_KKK") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_SHO_KKK") '商品規格
                drData("RA032_SHO_IRO") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_SHO_IRO") '色
                drData("RA032_SHO_SIZ") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_SHO_SIZ") 'サイズ
                ' From here the quantity, price and amount fields and DNM_HSH_CD are read with
                ' GetDouble, the others with GetString.
                drData("RA032_DBL_IRISU") = ITZ99Z.p_ITZ09D.GetDouble(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_IRISU") '入り数
                drData("RA032_TANI") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_TANI") '単位
                drData("RA032_HTN_SU") = ITZ99Z.p_ITZ09D.GetDouble(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_HTN_SU") '本部数量
                drData("RA032_SU") = ITZ99Z.p_ITZ09D.GetDouble(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_SU") '数量
                drData("RA032_GEN_TAN") = ITZ99Z.p_ITZ09D.GetDouble(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_GEN_TAN") '原単価
                drData("RA032_BAI_TAN") = ITZ99Z.p_ITZ09D.GetDouble(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_BAI_TAN") '売単価
                drData("RA032_GEN_GAK") = ITZ99Z.p_ITZ09D.GetDouble(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_GEN_GAK") '原価金額
                drData("RA032_BAI_GAK") = ITZ99Z.p_ITZ09D.GetDouble(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_BAI_GAK") '売上金額
                drData("RA032_HSH_CD") = ITZ99Z.p_ITZ09D.GetDouble(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_HSH_CD") '値札コード
                ' These three fields are filled from header filler columns even though they sit in
                ' the detail section.
                drData("RA032_SHO_HIN") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_FIL_CHR2") '商品品番
                drData("RA032_YOBI1") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_FIL_CHR4") '新旧入れ替え区分
                drData("RA032_YOBI2") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNH_FIL_CHR5") '商品品番規格備考
                drData("RA032_YOBI3") = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_FIL_CHR3") '用品備考

                ' Every row gets output class 1 and error class 0; nothing in this form sets other
                ' values.
                drData("RA032_SHU_KBN") = 1 '出力区分

                drData("RA032_ERR_KBN") = 0

                ' Counts added rows so an empty result can be reported after the loop.
                iCount += 1

                dsTemp.Tables(0).Rows.Add(drData)

            Loop

            ITZ99Z.p_ITZ09D.p_oleRdr.Close()
            ITZ99Z.p_ITZ09D.p_oleRdr = Nothing

            ' No matching rows shows message 10 and returns False, so the toolbar handler does not
            ' build the report.
            If iCount = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                Return False
            End If

            Return True
        Else
            ' When the reader cannot be opened, closing is still tried and any exception from it
            ' is swallowed before returning False.
            Try
                ITZ99Z.p_ITZ09D.p_oleRdr.Close()
                ITZ99Z.p_ITZ09D.p_oleRdr = Nothing
            Catch ex As Exception
            End Try

        End If
        Return False

    End Function

    ''' <summary>
    ''' Prints dsTemp without a preview, using the report path from configuration; returns False
    ''' only when the path lookup or PrepareReport fails.
    ''' </summary>
    Public Function PrintReport() As Boolean
        '-------------------------------------------------------------------------------
        '   機能：  印刷処理
        '   引数：　なし
        '　返値：　Boolean　エラー終了：False
        '       ： 　　　　　正常終了：True
        '   
        '   機能：  データセット出力処理関数をコールし、レポートオブジェクトを生成
        '           し、帳票を印刷する
        '   備考：　
        '-------------------------------------------------------------------------------
        Dim drConfRecTemp() As DataRow

        ' A Nothing data set counts as nothing to print and returns True rather than an error.
        If IsNothing(dsTemp) = True Then
            Return True
        End If

        '帳票パスの取得（読込みパス）
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drConfRecTemp) = True Then
            ' Builds the path the same way as the toolbar handler: the configured file name joined
            ' to the base report folder.
            strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, CStr(drConfRecTemp(0)("Value")))

            'レポートオブジェクトの生成
            Dim o As New ClsITZ014(ITZ99Z)
            Dim bln As Boolean
            bln = o.PrepareReport(strReportPath, strReportID, CType(dsTemp, DataSet))
            If bln = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(3, Nothing, Me.Text)
                ' The report object is disposed on both the failure and the success path.
                o.Dispose()
                Return False
            End If

            '印刷を行う
            bln = o.PrintReport()
            o.Dispose()

        Else
            ITZ99Z.p_ITZ09C.ShowMsgBox(3, Nothing, Me.Text)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Clears earlier error marks on the combo, then marks it again when it is blank; text of only
    ''' spaces counts as blank because it is trimmed.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean
        Dim oError As New Collection

        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        If Trim(cboSyoriDate.Text) = String.Empty Then
            ' The message is built from the label text, which may have been set from configuration
            ' in OnLoad.
            cboSyoriDate.Tag = lblSyoriDate.Text & "を指定して下さい"
            oError.Add(cboSyoriDate)
        End If

        ' SetCtlError gets the collection even when it is empty, and the result depends only on
        ' whether anything was added.
        ITZ99Z.p_ITZ09C.SetCtlError(oError)
        If oError.Count = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fills the combo with each distinct timestamp of undeleted headers whose DNH_SHS_DT is
    ''' neither null nor zero, for the current chain and vendor.
    ''' </summary>
    Private Sub LPblnSetcboDate()
        Dim strSQL As String
        Dim CboValue() As Object

        strSQL = ""
        strSQL = strSQL & " SELECT DISTINCT " & vbCrLf
        strSQL = strSQL & " FORMAT(DNH_SHS_DT,'YYYY/MM/DD HH:MM:SS') " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_SHS_DT <> 0 " & vbCrLf

        ' GetCboString fills CboValue from the query.
        ITZ99Z.p_ITZ09G.GetCboString(CboValue, 0, strSQL, True)
        ' With no matching timestamps the combo is left untouched, so a blank selection is then
        ' rejected by LPblnDataCheck.
        If CboValue.GetLength(0) = 0 Then Exit Sub

        cboSyoriDate.Items.Clear()
        ' A copy of the array is added, so the combo items do not share the array instance
        ' returned by GetCboString.
        cboSyoriDate.Items.AddRange(CType(CboValue.Clone, Object()))
    End Sub

End Class
