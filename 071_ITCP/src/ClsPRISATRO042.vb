' Shows slip header and line data from ITTDNH left-joined to ITTDNM for the current chain and
' vendor, limited to rows with DNH_SHK_DT set, DNH_SHS_DT null and not deleted, and sends it to
' ClsITZ014 for preview or direct print. On load it applies the PRISATRO04 screen config, hides
' the partial-output controls and fills the delivery-date combo. Picking a date fills the two
' store-code combos, and the radio handler shows or hides those inputs. A toolbar click validates
' partial input, resolves the report and schema paths into strReportPath and strSchemaPath, calls
' LPblnCreateDS to fill dsTemp, then prints or previews. When ITZ99Z reports that printing
' happened, LPblnUpdDNH stamps DNH_SHH_DT with the same filters.
Option Explicit On
Imports ITZP.ClsITZ014

Public Class ClsPRISATRO042

    Inherits ITZP.ClsITZ013

#Region "クラス定数の定義"

    'センターコードと参照情報の納品センターコードが異なる場合にチェックするパス
    Private Const strCheckCenter As String = "\conf\CenterCorrespond.xml"
#End Region

#Region "クラスモジュール変数の定義"

    '共通クラス
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Either created by the parameterless constructor or handed in by the caller; every database,
    ''' config, message and log call in this form goes through ITZ99Z, so the chain code, vendor
    ''' code, connection and transaction are whatever that instance holds.
    ''' </summary>
    Private PRISATRO099 As ClsPRISATRO099

    '参照パス
    Private strReportPath As String 'レポート格納パス
    ''' <summary>
    ''' Key for both GetConfInfo lookups (REPORT and SCHEMA entries) and the report ID passed to
    ''' PrepareReport.
    ''' </summary>
    Private strReportID As String = "RPTITC042"
    ''' <summary>
    ''' Replaced on every LPblnCreateDS call; its first table gets its columns from the schema at
    ''' strSchemaPath and is then filled row by row and passed to PrepareReport.
    ''' </summary>
    Public dsTemp As New DataSet
    Public drTemp As DataRow

    ''' <summary>
    ''' Set by the toolbar handler just before LPblnCreateDS reads it; stays empty when the SCHEMA
    ''' config entry is missing or its VALUE is null.
    ''' </summary>
    Private strSchemaPath As String

    '使用クラスのインスタンス変数宣言
    '画面遷移情報
    Private strNow As String   '発行ボタン押下時刻

#End Region

#Region "コンストラクタ処理"

    ''' <summary>
    ''' Stand-alone use: builds its own ITZ99Z and ClsPRISATRO099 instead of sharing the caller's.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = New ITZP.ClsITZ99Z(False)
        PRISATRO099 = New ClsPRISATRO099

    End Sub
    ''' <summary>
    ''' Shares the caller's ITZ99Z, so the chain and vendor codes used in every query, and the
    ''' transaction LPblnUpdDNH joins, come from the caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099, ByVal paraMODE As Integer)

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099

    End Sub

#End Region

#Region "フォームイベントの定義"

    ''' <summary>
    ''' Config is applied first and the code settings come after it, so LP_SetDisplayStatus and
    ''' LP_InitForm have the last word on visibility; if GetConfFile fails, the form keeps its
    ''' designer properties and still loads.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '兼用機能画面制御情報読込
        If ITZ99Z.p_ITZ09E.GetConfFile("ITCP", "PRISATRO04") = True Then
            ' The same PRISATRO04 table drives the form and each listed control; only these
            ' controls get config properties.
            With ITZ99Z.p_ITZ09E
                .SetFrmProp("ClsPRISATRO042", Me, .p_dsFuncConf.Tables("PRISATRO04"))
                .SetCtlProp(Me.Name, Me.lblSyoriDate, .p_dsFuncConf.Tables("PRISATRO04"))

                .SetCtlProp(Me.Name, Me.rbo_all, .p_dsFuncConf.Tables("PRISATRO04"))
                .SetCtlProp(Me.Name, Me.rbo_sitei, .p_dsFuncConf.Tables("PRISATRO04"))
                .SetCtlProp(Me.Name, Me.lbl_startDT, .p_dsFuncConf.Tables("PRISATRO04"))
                .SetCtlProp(Me.Name, Me.lbl_endDT, .p_dsFuncConf.Tables("PRISATRO04"))

            End With
        End If

        ' フォームコントロールの表示設定
        LP_SetDisplayStatus()

        '初期表示処理
        'システムステータス無しの為、開始処理と一緒に処理
        LP_InitForm()

        ' Repaints after the visibility changes and combo fill above.
        Me.Refresh()

        '操作履歴の登録
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub
    ''' <summary>
    ''' Releases the config loaded in OnLoad under the same "ITCP"/"PRISATRO04" keys.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '兼用機能画面制御情報開放
        ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO04")
        '操作履歴の登録
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region "画面制御処理"

    ''' <summary>
    ''' Called on load and again at the end of every toolbar click, so Home and Save stay hidden and
    ''' without tooltips whatever the click did.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()

        ' Home
        tbbHome.Visible = False
        tbbHome.ToolTipText = ""

        ' Save
        tbbSave.Visible = False
        tbbSave.ToolTipText = ""

    End Sub
#End Region

#Region "初期表示処理"

#Region "初期表示処理"

    '********************************************************************************
    '*  処理：初期表示処理
    '*  関数：LP_InitForm
    '*  モジュール概要：フォーム枠内部分の初期化処理
    '*  　　　先頭にLがついているのは内部作成関数であることを示す
    ' ********************************************************************************
    Private Sub LP_InitForm()

        ' The form starts with the date and store-range inputs hidden;
        ' rboSyutsuryoku_CheckedChanged shows them when rbo_sitei is checked.
        Me.lblSyoriDate.Visible = False
        Me.cboSyoriDate.Visible = False

        Me.grp_ten.Visible = False '部分指定出力の店コード範囲グループ
        Me.lbl_startDT.Visible = False
        Me.lbl_endDT.Visible = False
        Me.cbo_startDT.Visible = False
        Me.cbo_endDT.Visible = False

        ' Adds items without selecting one, so the store combos stay empty until a date is picked,
        ' or until the radio handler sets SelectedIndex to 0.
        LPblnSetcboDate()

    End Sub

#End Region

#End Region

#Region "ボタン制御処理"

    '********************************************************************************
    '*  処理：ボタン制御処理
    '*  関数：ctlToolBar_ButtonClick
    '*  モジュール概要：ボタンクリックされた時のイベント処理
    '*
    '********************************************************************************
    Protected Overloads Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                        Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Late-bound and Nothing until a report control is created; the cleanup after the Select
        ' uses that to decide whether to dispose.
        Dim objForm As Object
        Dim drList() As DataRow
        Dim strValue As String = ""

        ' The exit toolbar only closes the form; the main toolbar acts on the index of the clicked
        ' button.
        Select Case CType(sender, System.Windows.Forms.ToolBar).Name

            Case "ctlToolBar_Exit"
                '戻るボタンクリック時、メニューに戻る
                '画面クローズ処理実行
                Me.Close()
            Case "ctlToolBar"  'ツールバークリック時

                Select Case Me.ctlToolBar.Buttons.IndexOf(e.Button)
                    ' Index 3 opens the preview dialog and index 2 prints directly; both share the
                    ' same validation, path lookup and data build. Other indexes fall through to
                    ' the cleanup.
                    Case 2, 3
                        ' Only partial mode has inputs to check; all-pages mode goes straight to
                        ' the path lookup.
                        If Me.rbo_sitei.Checked = True Then
                            'データチェック処理実行
                            If LPblnDataCheck() = False Then
                                Exit Sub
                            End If
                        End If

                        '--レポートファイルパス編集前処理------------------------------------------------------
                        strReportPath = String.Empty
                        'レポートファイルを編集（基本パス＋個別パス）
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drList) = True Then
                            If IsDBNull(drList(0)("VALUE")) = False Then
                                strValue = drList(0)("VALUE")
                                'レポートファイルパス編集処理
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)
                            End If
                        End If

                        'スキーマファイルを編集（基本パス＋個別パス）
                        strSchemaPath = String.Empty
                        ' Same lookup as the report path, but for the SCHEMA entry and joined onto
                        ' p_strSchemaPath; LPblnCreateDS reads the result.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drList) = True Then
                            If IsDBNull(drList(0)("VALUE")) = False Then
                                strValue = drList(0)("VALUE")
                                'スキーマファイルパス編集処理
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
                            End If
                        End If

                        '--レポートファイルパス編集前処理------------------------------------------------------
                        'レポートファイルがない場合はエラー
                        If strReportPath = String.Empty Then
                            ' Nothing has been disabled or created yet, so returning early needs
                            ' no cleanup.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                            Exit Sub
                        End If

                        'スキーマファイルがない場合はエラー
                        If strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            Exit Sub
                        End If

                        'データセット作成
                        If LPblnCreateDS() = True Then

                            'レポートコントロールに連携
                            Me.Enabled = False
                            ' The form was disabled just before this line and is re-enabled after
                            ' the Select on every path that gets this far.
                            objForm = New ITZP.ClsITZ014(ITZ99Z) 'レビューコントロールインスタンス作成

                            ' On failure objForm is still set, so the dispose after the Select
                            ' releases it.
                            If objForm.PrepareReport(strReportPath, strReportID, dsTemp) = False Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                            Else
                                'オブジェクトコントロールへの帳票情報の所得が終わってからインスタンスを開放（作成したIDataObjectがDIS終了後も残るため)
                                If Me.ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                    'プレビュー画面表示
                                    objForm.ShowDialog()
                                    ' The flag is read from the shared ITZ99Z after the dialog
                                    ' closes; a preview closed without printing leaves DNH_SHH_DT
                                    ' untouched.
                                    If ITZ99Z.p_ITZ014_IsPrinted = True Then
                                        ' The update uses the current radio, date and store-range
                                        ' values, so it covers the same header set the report was
                                        ' built from.
                                        If LPblnUpdDNH() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "出荷報告発行日時の更新に失敗しました。", Me.Text)
                                        End If
                                    End If
                                Else
                                    ' Direct print has no dialog, but it still uses the flag, so
                                    ' the stamp is written only when printing was reported.
                                    objForm.PrintReport()
                                    If ITZ99Z.p_ITZ014_IsPrinted = True Then
                                        If LPblnUpdDNH() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "出荷報告発行日時の更新に失敗しました。", Me.Text)
                                        End If
                                    End If
                                End If

                                'レビューコントロールディスポーズ
                                objForm.Dispose()
                                ' Cleared so the check after the Select does not dispose it a
                                ' second time.
                                objForm = Nothing
                            End If
                        End If

                End Select
        End Select
        ' Also reached after Me.Close and for unhandled button indexes; re-enabling is harmless
        ' when nothing was disabled.
        Me.Enabled = True
        'レビューコントロールが破棄されていない場合
        If IsNothing(objForm) = False Then
            objForm.Dispose()
        End If

        'フォームコントロールの表示設定
        LP_SetDisplayStatus()

    End Sub

#End Region

    '********************************************************************************
    '*  処理：ＤＳに値をセットする
    '*  関数：LPblnCreateDS() As Boolean
    '********************************************************************************
    Public Function LPblnCreateDS() As Boolean

        Dim strSQL As String       ' SQL文保管
        Dim drUpate As DataRow
        Dim intDataCount As Integer = 0

        ' A new DataSet on each call, so rows from an earlier print never carry into this one.
        dsTemp = Nothing
        dsTemp = New DataSet

        'レポートスキーマ情報設定
        Try
            ' The schema defines Tables(0) and its RC042_* columns; if it cannot be read, the
            ' method shows message 4, logs the path and returns False before any query runs.
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch exp As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", "スキーマパス=" & strSchemaPath, exp.Message)
            Return False
        End Try

        ' Every column gets a short alias, and the read loop below looks fields up by these
        ' aliases, not by the table column names.
        strSQL = "SELECT " & vbCrLf
        strSQL &= " ITTDNH.DNH_SHS_DT as SHS, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TNH_DT as NOU_DT, " & vbCrLf
        strSQL &= " ITTDNH.DNH_DEN_NO as DEN_NO, " & vbCrLf
        strSQL &= " ITTDNH.DNH_BUN_CD as BUN_CD, " & vbCrLf
        strSQL &= " ITTDNH.DNH_MSE_CD as MSE_CD, " & vbCrLf
        strSQL &= " ITTDNH.DNH_MSE_NM as MSE_NM, " & vbCrLf
        strSQL &= " ITTDNH.DNH_GRP_CD as GRP_CD, " & vbCrLf
        strSQL &= " ITTDNH.DNH_GRP_NM as GRP_NM, " & vbCrLf
        strSQL &= " ITTDNH.DNH_SYA_CD as SYA_CD, " & vbCrLf
        strSQL &= " ITTDNH.DNH_SYA_NM as SYA_NM, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TRI_CD as TRI_CD, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TRI_NM1 as TRI_NM1, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TRI_NM2 as TRI_NM2, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TRI_NM3 as TRI_NM3, " & vbCrLf
        strSQL &= " ITTDNH.DNH_DAT_KBN as DAT_KBN, " & vbCrLf
        strSQL &= " ITTDNH.DNH_BIN as BIN, " & vbCrLf
        strSQL &= " ITTDNH.DNH_DEN_KBN as DEN_KBN, " & vbCrLf
        strSQL &= " ITTDNH.DNH_URI_KBN as URI_KBN, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_CHR1 as H_FIL_CHR1, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_CHR2 as H_FIL_CHR2, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_CHR3 as H_FIL_CHR3, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_CHR4 as H_FIL_CHR4, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_CHR5 as H_FIL_CHR5, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_NUM1 as H_FIL_NUM1, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_NUM2 as H_FIL_NUM2, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_NUM3 as H_FIL_NUM3, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_NUM4 as H_FIL_NUM4, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_NUM5 as H_FIL_NUM5, " & vbCrLf
        strSQL &= " ITTDNM.DNM_GYO_NO as GYO_NO, " & vbCrLf
        strSQL &= " ITTDNM.DNM_JAN_CD as JAN_CD, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_CD as SHO_CD, " & vbCrLf
        strSQL &= " ITTDNM.DNM_HSH_CD as HSH_CD, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_NM as SHO_NM, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_KKK as SHO_KKK, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_IRO as SHO_IRO, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_SIZ as SIZ, " & vbCrLf
        strSQL &= " ITTDNM.DNM_IRISU as IRISU, " & vbCrLf
        strSQL &= " ITTDNM.DNM_HTN_SU as HTN_SU, " & vbCrLf
        strSQL &= " ITTDNM.DNM_TANI as TANI, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SU as HAT_SU, " & vbCrLf
        strSQL &= " ITTDNM.DNM_TEI_SU as TEI_SU, " & vbCrLf
        strSQL &= " ITTDNM.DNM_KPN_RYU as KPN_RYU, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_CHR1 as M_FIL_CHR1, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_CHR2 as M_FIL_CHR2, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_CHR3 as M_FIL_CHR3, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_CHR4 as M_FIL_CHR4, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_CHR5 as M_FIL_CHR5, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_NUM1 as M_FIL_NUM1, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_NUM2 as M_FIL_NUM2, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_NUM3 as M_FIL_NUM3, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_NUM4 as M_FIL_NUM4, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_NUM5 as M_FIL_NUM5 " & vbCrLf

        ' LEFT JOIN on six keys (vendor, store, chain, slip number, slip branch, delivery date): a
        ' header with no matching lines still gives one row whose line columns are null.
        strSQL &= " FROM ITTDNH LEFT JOIN ITTDNM ON" & vbCrLf
        strSQL &= " (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL &= " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL &= " AND (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD)" & vbCrLf
        strSQL &= " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO)  " & vbCrLf
        strSQL &= " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL &= " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        ' Single quotes in the chain and vendor codes are doubled so each code stays one SQL
        ' string literal.
        strSQL &= " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        If Me.rbo_sitei.Checked = True Then
            ' The combo text, in slash form from LPblnSetcboDate, is parsed by CDate and written
            ' back as the eight-digit yyyyMMdd number held in DNH_TNH_DT.
            strSQL &= " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboSyoriDate.Text), "yyyyMMdd") & vbCrLf


            ' Store range as text: both bounds give an inclusive range, one bound gives a
            ' one-sided limit, and with neither bound the date alone applies.
            If Trim(cbo_startDT.Text) <> String.Empty And Trim(cbo_endDT.Text) <> String.Empty Then
                strSQL &= " AND ITTDNH.DNH_MSE_CD >= '" & Replace(Trim(cbo_startDT.Text), "'", "''") & "'" & " AND ITTDNH.DNH_MSE_CD <= '" & Replace(Trim(cbo_endDT.Text), "'", "''") & "'" & vbCrLf
            ElseIf Trim(cbo_startDT.Text) = String.Empty And Trim(cbo_endDT.Text) <> String.Empty Then
                strSQL &= " AND ITTDNH.DNH_MSE_CD <= '" & Replace(Trim(cbo_endDT.Text), "'", "''") & "'" & vbCrLf
                '終了なしの場合は、名称看板区分はＭＡＸとして扱う
            ElseIf Trim(cbo_startDT.Text) <> String.Empty And Trim(cbo_endDT.Text) = String.Empty Then
                strSQL &= " AND ITTDNH.DNH_MSE_CD >= '" & Replace(Trim(cbo_startDT.Text), "'", "''") & "'" & vbCrLf

            End If
        End If
        ' These three conditions match the combo queries and LPblnUpdDNH, so the dates and stores
        ' offered are the ones that can be printed and stamped.
        strSQL &= " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' Sort order sets the report's grouping (vendor, class, delivery run, date, and so on down
        ' to slip number), with line numbers in order within each slip.
        strSQL &= " ORDER BY ITTDNH.DNH_TRI_CD,ITTDNH.DNH_BUN_CD,ITTDNH.DNH_BIN,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_URI_KBN,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_FIL_CHR1,ITTDNH.DNH_DEN_KBN,ITTDNH.DNH_FIL_CHR4,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO "

        With ITZ99Z.p_ITZ09D
            ' A failed open returns False with no message from this method, and the caller then
            ' shows nothing either.
            If .OpenReader(.p_oleRdr, strSQL) = False Then Return False

            ' Finally closes and clears the shared reader even if filling a row throws; the
            ' exception still reaches the caller.
            Try
            Do While .p_oleRdr.Read

                drUpate = dsTemp.Tables(0).NewRow()

                If .GetDate(.p_oleRdr, "SHS") <> Date.MinValue Then
                    drUpate("RC042_SHS_DT") = .GetDate(.p_oleRdr, "SHS")
                End If
                ' DNH_TNH_DT is numeric here, and 0 means no date, so the report gets an empty
                ' string instead of an edited date.
                If .p_oleRdr("NOU_DT") = 0 Then
                    drUpate("RC042_NOU_DT") = ""              '納品日
                Else
                    drUpate("RC042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.GetString(.p_oleRdr, "NOU_DT"))              '納品日
                End If

                drUpate("RC042_DEN_NO") = .GetString(.p_oleRdr, "DEN_NO")              '伝票№
                drUpate("RC042_BUN_CD") = .GetString(.p_oleRdr, "BUN_CD")              '分類コード
                drUpate("RC042_MSE_CD") = .GetString(.p_oleRdr, "MSE_CD")              '名称看板区分
                drUpate("RC042_MSE_NM") = .GetString(.p_oleRdr, "MSE_NM")              '名称看板区分名
                drUpate("RC042_GRP_CD") = .GetString(.p_oleRdr, "GRP_CD")              'グループコード
                drUpate("RC042_GRP_NM") = .GetString(.p_oleRdr, "GRP_NM")              'グループコード名
                drUpate("RC042_SYA_CD") = .GetString(.p_oleRdr, "SYA_CD")              '店コード
                drUpate("RC042_SYA_NM") = .GetString(.p_oleRdr, "SYA_NM")              '店名
                drUpate("RC042_TRI_CD") = .GetString(.p_oleRdr, "TRI_CD")              '取引先コード
                ' The three name parts are always joined with single spaces, so a name with only
                ' part 1 filled ends with two trailing spaces.
                drUpate("RC042_TRI_NM") = .GetString(.p_oleRdr, "TRI_NM1") & " " & .GetString(.p_oleRdr, "TRI_NM2") & " " & .GetString(.p_oleRdr, "TRI_NM3") '取引先名
                drUpate("RC042_DAT_KBN") = .GetString(.p_oleRdr, "DAT_KBN")              'データ区分
                ' An empty delivery run prints as "@".
                If .GetString(.p_oleRdr, "BIN") Is DBNull.Value Or .GetString(.p_oleRdr, "BIN") = String.Empty Then
                    drUpate("RC042_BIN") = "@"             '便
                Else
                    drUpate("RC042_BIN") = .GetString(.p_oleRdr, "BIN")              '便
                End If
                drUpate("RC042_DEN_KBN") = .GetString(.p_oleRdr, "DEN_KBN")              '伝票区分
                ' The check looks at the file system once per row, not once per report; with the
                ' center file present, empty sales types print as "@", and without it every row
                ' gets "#".
                If checkCenterCorrespond() = True Then
                    If .GetString(.p_oleRdr, "URI_KBN") Is DBNull.Value Or .GetString(.p_oleRdr, "URI_KBN") = String.Empty Then
                        drUpate("RC042_URI_KBN") = "@"            '売仕区分
                    Else
                        drUpate("RC042_URI_KBN") = .GetString(.p_oleRdr, "URI_KBN")              '売仕区分
                    End If
                Else
                    drUpate("RC042_URI_KBN") = "#"            '売仕区分
                End If

                drUpate("RC042_H_FIL_CHR1") = .GetString(.p_oleRdr, "H_FIL_CHR1")              'ヘッダー予備項目（X型）１
                drUpate("RC042_H_FIL_CHR2") = .GetString(.p_oleRdr, "H_FIL_CHR2")              'ヘッダー予備項目（X型）２
                drUpate("RC042_H_FIL_CHR3") = .GetString(.p_oleRdr, "H_FIL_CHR3")              'ヘッダー予備項目（X型）３
                drUpate("RC042_H_FIL_CHR4") = .GetString(.p_oleRdr, "H_FIL_CHR4")              'ヘッダー予備項目（X型）４
                drUpate("RC042_H_FIL_CHR5") = .GetString(.p_oleRdr, "H_FIL_CHR5")              'ヘッダー予備項目（X型）５
                drUpate("RC042_H_FIL_NUM1") = .GetDouble(.p_oleRdr, "H_FIL_NUM1")              'ヘッダー予備項目（９型）１
                drUpate("RC042_H_FIL_NUM2") = .GetDouble(.p_oleRdr, "H_FIL_NUM2")              'ヘッダー予備項目（９型）２
                drUpate("RC042_H_FIL_NUM3") = .GetDouble(.p_oleRdr, "H_FIL_NUM3")              'ヘッダー予備項目（９型）３
                drUpate("RC042_H_FIL_NUM4") = .GetDouble(.p_oleRdr, "H_FIL_NUM4")              'ヘッダー予備項目（９型）４
                drUpate("RC042_H_FIL_NUM5") = .GetDouble(.p_oleRdr, "H_FIL_NUM5")              'ヘッダー予備項目（９型）５

                ' For a header without lines, these line fields come from the null side of the
                ' LEFT JOIN and are read through the same GetString and GetDouble helpers.
                drUpate("RC042_GYO_NO") = .GetString(.p_oleRdr, "GYO_NO")          '行ＮＯ
                drUpate("RC042_JAN_CD") = .GetString(.p_oleRdr, "JAN_CD")          'ＪＡＮコード
                drUpate("RC042_SHO_CD") = .GetString(.p_oleRdr, "SHO_CD")          '商品コード
                drUpate("RC042_HSH_CD") = .GetString(.p_oleRdr, "HSH_CD")          '発注先商品コード
                drUpate("RC042_SHO_NM") = .GetString(.p_oleRdr, "SHO_NM")          '商品名
                drUpate("RC042_SHO_KKK") = .GetString(.p_oleRdr, "SHO_KKK")         '商品規格
                drUpate("RC042_SHO_IRO") = .GetString(.p_oleRdr, "SHO_IRO")         '商品規格（色）
                drUpate("RC042_SHO_SIZ") = .GetString(.p_oleRdr, "SIZ")         '商品規格（サイズ）
                drUpate("RC042_IRISU") = .GetDouble(.p_oleRdr, "IRISU")           '入数
                drUpate("RC042_HTN_SU") = .GetDouble(.p_oleRdr, "HTN_SU")             '発注時訂正前数
                drUpate("RC042_TANI") = .GetString(.p_oleRdr, "TANI")           '単位
                drUpate("RC042_SU") = .GetDouble(.p_oleRdr, "HAT_SU")           '発注数量（単位）
                drUpate("RC042_TEI_SU") = .GetDouble(.p_oleRdr, "TEI_SU")           '訂正数量（単位）
                drUpate("RC042_KPN_RYU") = .GetString(.p_oleRdr, "KPN_RYU")          ' 規格パーツ留文字

                drUpate("RC042_M_FIL_CHR1") = .GetString(.p_oleRdr, "M_FIL_CHR1")          '明細予備項目（Ｘ型）１
                drUpate("RC042_M_FIL_CHR2") = .GetString(.p_oleRdr, "M_FIL_CHR2")          '明細予備項目（Ｘ型）２
                drUpate("RC042_M_FIL_CHR3") = .GetString(.p_oleRdr, "M_FIL_CHR3")          '明細予備項目（Ｘ型）３
                drUpate("RC042_M_FIL_CHR4") = .GetString(.p_oleRdr, "M_FIL_CHR4")          '明細予備項目（Ｘ型）４
                drUpate("RC042_M_FIL_CHR5") = .GetString(.p_oleRdr, "M_FIL_CHR5")          '明細予備項目（Ｘ型）５
                drUpate("RC042_M_FIL_NUM1") = .GetDouble(.p_oleRdr, "M_FIL_NUM1")          '明細予備項目（９型）１
                drUpate("RC042_M_FIL_NUM2") = .GetDouble(.p_oleRdr, "M_FIL_NUM2")          '明細予備項目（９型）２
                drUpate("RC042_M_FIL_NUM3") = .GetDouble(.p_oleRdr, "M_FIL_NUM3")          '明細予備項目（９型）３
                drUpate("RC042_M_FIL_NUM4") = .GetDouble(.p_oleRdr, "M_FIL_NUM4")          '明細予備項目（９型）４
                drUpate("RC042_M_FIL_NUM5") = .GetDouble(.p_oleRdr, "M_FIL_NUM5")          '明細予備項目（９型）５

                ' Counts rows added; when none were added, the method shows message 10 and returns
                ' False, so neither print nor preview runs.
                intDataCount += 1

                dsTemp.Tables(0).Rows.Add(drUpate)
            Loop

            Finally
            '開いたデータリーダーを閉じる
            .p_oleRdr.Close()
            .p_oleRdr = Nothing
            End Try

        End With
        If intDataCount = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
            Return False
        End If

        Return True

    End Function
    '********************************************************************************
    '*  処理：データチェック
    '*  関数：LPblnDataCheck()
    '********************************************************************************
    Private Function LPblnDataCheck() As Boolean

        Dim ctlColl As New Collection 'エラーコントロール収集 

        ' Clears earlier error marks before checking again; range errors are always put on
        ' cbo_startDT, never on cbo_endDT.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboSyoriDate)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_startDT)

        If Trim(cboSyoriDate.Text) = String.Empty Then
            ' The message text is built from the label's current caption and stored in the
            ' control's Tag for SetCtlError.
            cboSyoriDate.Tag = lblSyoriDate.Text & "を指定して下さい"
            ctlColl.Add(cboSyoriDate)
        End If

        If Trim(cbo_startDT.Text) <> String.Empty And Trim(cbo_endDT.Text) <> String.Empty Then
            ' Plain string comparison: for example "9" > "10" is True, so codes of different
            ' lengths can be flagged even when their numbers are in order.
            If cbo_startDT.Text > cbo_endDT.Text Then
                cbo_startDT.Tag = lbl_startDT.Text & "<=" & lbl_endDT.Text & "を指定して下さい"
                ctlColl.Add(cbo_startDT)
            End If
        End If

        ITZ99Z.p_ITZ09C.SetCtlError(ctlColl)
        ' Valid only when no control was collected; SetCtlError above is called even for an empty
        ' collection.
        If ctlColl.Count = 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub LPblnSetcboDate()

        Dim strSQL As String

        strSQL = ""
        ' Characters 1-4, 5-6 and 7-8 of the eight-digit delivery date are joined with slashes,
        ' giving the yyyy/MM/dd text that CDate parses later; DISTINCT lists each date once.
        strSQL &= " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strSQL &= " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strSQL &= " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
        strSQL &= " FROM ITTDNH " & vbCrLf
        strSQL &= " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' Null and 0 dates are left out so the combo never offers a value that CDate could not
        ' parse.
        strSQL &= " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TNH_DT <> 0 " & vbCrLf

        Dim strRtn() As Object = Nothing

        ' When the query returns nothing, the existing combo items are kept instead of being
        ' cleared.
        ITZ99Z.p_ITZ09G.GetCboString(strRtn, 0, strSQL, True)
        If strRtn.GetLength(0) = 0 Then
        Else
            Me.cboSyoriDate.Items.Clear()
            ' A copy of the array is added, so the combo does not hold the array GetCboString
            ' filled.
            Me.cboSyoriDate.Items.AddRange(DirectCast(strRtn.Clone(), Object()))

        End If

    End Sub
    '****************************************************************************************************
    '*　処理：出荷報告発行日時を更新する
    '*　関数：LPblnUpdDNH
    '****************************************************************************************************
    Private Function LPblnUpdDNH() As Boolean

        Dim strSQL As String
        ' The command is created on ITZ99Z's shared connection and joins its current transaction,
        ' so committing or rolling back is the owner's job.
        Dim cmdUpd As OleDb.OleDbCommand = ITZ99Z.p_ITZ09D.p_oleCon.CreateCommand()
        cmdUpd.Transaction = ITZ99Z.p_ITZ09D.p_oleTrn

        ' Normally the stamp is yyyy/MM/dd HH:mm:ss; if the year formats to fewer than four
        ' digits, the yyMMdd date goes through GetSeireki with the p_dsiTeranConf table, six
        ' characters from position 3 are taken and passed through EditDateSrash, and the time is
        ' appended.
        If (Format(Now, "yyyy").Length < 4) Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash((Mid((ITZ99Z.p_ITZ09B.GetSeireki((Format(Now, "yyMMdd")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))), 3, 6))) & " " & Format(Now, "HH:mm:ss")
        Else
            strNow = Format(Now, "yyyy/MM/dd" & " " & "HH:mm:ss")
        End If

        strSQL = "UPDATE ITTDNH SET "

        ' strNow is built here from Now alone, so it goes into the SQL as a literal.
        strSQL &= " DNH_SHH_DT = '" & strNow & "'"

        strSQL &= " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        ' Only rows never stamped are updated, so a second print keeps the first issue time.
        ' Sent slips (DNH_SHS_DT set) are not printed, so they are not stamped either.
        strSQL &= " AND ITTDNH.DNH_SHH_DT IS NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf

        ' All-pages mode stamps rows of every delivery date, as printed. Partial mode uses
        ' the selected date and store-code range.
        If Me.rbo_all.Checked = False Then
            ' Store bounds use OleDb positional "?" markers, which bind in the order they are
            ' added, so the start value must be added before the end value as they appear in the
            ' text.
            strSQL &= " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboSyoriDate.Text), "yyyyMMdd") & vbCrLf
            If Trim(cbo_startDT.Text) <> String.Empty Then
                strSQL &= " AND ITTDNH.DNH_MSE_CD >= ? " & vbCrLf
                cmdUpd.Parameters.AddWithValue("?", Trim(cbo_startDT.Text))
            End If
            If Trim(cbo_endDT.Text) <> String.Empty Then
                strSQL &= " AND ITTDNH.DNH_MSE_CD <= ? " & vbCrLf
                cmdUpd.Parameters.AddWithValue("?", Trim(cbo_endDT.Text))
            End If
        End If

        strSQL &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        ' The caller shows message 91 when this returns False; the printed report is not affected.
        If ITZ99Z.p_ITZ09D.Execute(cmdUpd, strSQL) = True Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Runs on rbo_all's change and reads rbo_sitei, so both modes are handled in one place.
    ''' </summary>
    Private Sub rboSyutsuryoku_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles rbo_all.CheckedChanged

        If Me.rbo_sitei.Checked = True Then

            Me.lblSyoriDate.Visible = True
            Me.cboSyoriDate.Visible = True

            Me.grp_ten.Visible = True '部分指定出力の店コード範囲グループ
            Me.lbl_startDT.Visible = True
            Me.lbl_endDT.Visible = True
            Me.cbo_startDT.Visible = True
            Me.cbo_endDT.Visible = True

        Else
            Me.lblSyoriDate.Visible = False
            Me.cboSyoriDate.Visible = False

            Me.grp_ten.Visible = False '部分指定出力の店コード範囲グループ
            Me.lbl_startDT.Visible = False
            Me.lbl_endDT.Visible = False
            Me.cbo_startDT.Visible = False
            Me.cbo_endDT.Visible = False

            ' Returning to all-pages mode selects the first date, which refills the store combos
            ' through cbo_SyoriDateCheckedChanged; the store texts are then cleared, so partial
            ' mode starts again with no range.
            If Me.cboSyoriDate.Items.Count > 0 Then
                Me.cboSyoriDate.SelectedIndex = 0
            End If

            Me.cbo_startDT.Text = ""
            Me.cbo_endDT.Text = ""
        End If

    End Sub
    Private Sub cbo_SyoriDateCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cboSyoriDate.SelectedIndexChanged

        ' A non-empty date refills both store lists for that date; an empty one clears them so no
        ' stale codes stay listed.
        If Trim(Me.cboSyoriDate.Text) <> String.Empty Then
            LPblnSetcboMse()
        Else
            If Me.cbo_startDT.Items.Count > 0 Then
                Me.cbo_startDT.Items.Clear()
            End If
            If Me.cbo_endDT.Items.Count > 0 Then
                Me.cbo_endDT.Items.Clear()
            End If
        End If
    End Sub
    Private Sub LPblnSetcboMse()

        Dim strSQL As String

        strSQL = ""
        ' Same filters as the report query plus the chosen date, so only stores with printable
        ' slips on that date are offered.
        strSQL &= " SELECT DISTINCT ITTDNH.DNH_MSE_CD as MSE_CD " & vbCrLf
        strSQL &= " FROM ITTDNH " & vbCrLf
        strSQL &= " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboSyoriDate.Text), "yyyyMMdd") & vbCrLf
        strSQL &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        Dim strRtn() As Object = Nothing

        ITZ99Z.p_ITZ09G.GetCboString(strRtn, 0, strSQL, True)
        If strRtn.GetLength(0) = 0 Then
        Else
            Me.cbo_startDT.Items.Clear()
            Me.cbo_endDT.Items.Clear()
            ' Each combo gets its own copy of the same list, so both bounds offer identical
            ' choices.
            Me.cbo_startDT.Items.AddRange(DirectCast(strRtn.Clone(), Object()))
            Me.cbo_endDT.Items.AddRange(DirectCast(strRtn.Clone(), Object()))

        End If
    End Sub

    '***************************************************************************************
    '* 機能　：　納品センターコード個別対応の設定ファイルがあるか確認する。
    '* 戻り値：　True＝設定ファイルあり、False＝なし
    '***************************************************************************************
    Private Function checkCenterCorrespond() As Boolean
        Dim strBaseDir As String
        Try
            ' Base folder is the directory holding the calling assembly's file.
            strBaseDir = System.IO.Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly().Location).FullName
            ' The path is cut just before the last "bin" and the separator in front of it is
            ' dropped: "X:\App\bin\Debug" has "bin" at index 7, Mid keeps 6 characters, "X:\App",
            ' and the const adds "\conf\CenterCorrespond.xml".
            If strBaseDir.LastIndexOf("bin") > 0 Then
                strBaseDir = Mid(strBaseDir, 1, strBaseDir.LastIndexOf("bin") - 1)
                If System.IO.File.Exists(strBaseDir & strCheckCenter) Then
                    Return True
                End If
            End If
            ' A folder path without "bin" after its first character is treated as having no center
            ' file.
            Return False
        Catch ex As Exception
            ' Any error is shown in a message box and treated as no file; because LPblnCreateDS
            ' calls this for each row, an error here shows once per row.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "納品センターコード追加個別対応")
            Return False
        End Try
    End Function
End Class
