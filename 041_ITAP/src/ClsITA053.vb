'************************************************************************************************
'　システム名　：ITAP
'　サブシステム名　：エラー
'　処理名　：注文一覧表伝票発行処理
'　プログラムID　：ClsITA053
'　作成日　：2003/04/01
'　変更日　：
'　変更者　：
'　変更理由　：
'
'************************************************************************************************
Imports ITYP.ClsITY011
Imports ITZP.ClsITZ99Z
''' <summary>
''' A form, derived from ITZP.ClsITZ013, that prints slips from ITTDNH header rows left-joined to
''' their ITTDNM detail rows for the chain and vendor codes held in ITZ99Z. OnLoad applies screen
''' settings and fills the date and code combos. A toolbar click validates the inputs, resolves the
''' schema and report paths, builds the query and loads dsTemp. It then hands dsTemp to ClsITZ014
''' for preview or printing. After printing in unissued mode it stamps DNH_DHK_DT, so those slips
''' are listed only under reissue from then on.
''' </summary>
Public Class ClsITA053
    Inherits ITZP.ClsITZ013

#Region "変数"

    'クラス初期化
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITA099 As ITAP.ClsITA099
    'レポートパス
    Private strReportPath As String
    'レポートID
    Private strReportID_A As String = "RPTITA05A"
    Private strReportID_B As String = "RPTITA05B"
    'スキーマパス
    Private strSchemaPath As String
    'dataset
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Holds the row currently being filled in LPblnCreateDS. After the loop it still points at the
    ''' last row added.
    ''' </summary>
    Public tempDR As DataRow        'テンポラリ用データロウ

    '１ページの出力行数
    Private intMaxRows As Integer

    ''' <summary>
    ''' Taken once at the start of each preview or print click, before the query runs. LPblnUpdDNH
    ''' writes this same text into DNH_DHK_DT for every slip in the run.
    ''' </summary>
    Private strNow As String

    '再発行対応
    Private TRI_DATA0 As String
    ''' <summary>
    ''' Both fields are filled by LPstrMakeSQL only when p_intChainMod is 2, from the ITMTRI kana
    ''' name and phone. In that mode they replace TRI_NM2 and TRI_NM3 in every report row.
    ''' </summary>
    Private TRI_DATA1 As String


#End Region

    ''' <summary>
    ''' Stand-alone constructor: builds its own ITZ99Z and ClsITA099 instead of sharing the
    ''' caller's.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Never assigned, so ClsITZ99Z always receives False here.
        Dim blnFalse As Boolean

        ITZ99Z = New ITZP.ClsITZ99Z(blnFalse)   '初期化
        ITA099 = New ITAP.ClsITA099()
    End Sub

    ''' <summary>
    ''' Constructor for callers that already hold the shared objects. Only the references are
    ''' stored, so this form reads the caller's chain/vendor codes and connections.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099

    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim dsConf As ITZP.ClsITZ09E
        Dim blnDataFlg As Boolean

        ' The base OnLoad runs first; the toolbar home button is then disabled and the save button
        ' hidden before any settings are applied.
        MyBase.OnLoad(e)
        'ITFORMの設定
        Me.tbbHome.Enabled = False
        Me.tbbHome.ToolTipText = ""
        Me.tbbSave.Visible = False

        dsConf = ITZ99Z.p_ITZ09E

        ' All remaining setup depends on this load of the ITAP/ITA05 settings. If it returns
        ' False, the controls keep their designer values, the combos stay empty and no start entry
        ' is written to the history.
        blnDataFlg = dsConf.GetConfFile("ITAP", "ITA05")
        If blnDataFlg = True Then

            ' The form and each listed control take their properties from table 0 of p_dsFuncConf.
            ' A new control needs its own SetCtlProp line to pick up configured properties.
            dsConf.SetFrmProp(Me.Name, Me, dsConf.p_dsFuncConf.Tables(0))

            dsConf.SetCtlProp(Me.Name, Me.grpSyubetsu, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.grpCriteria, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.grpReissue, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.chkOnline, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.chkTel, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.rdoAll, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.rdoJyusin, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.rdoNouhin, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.rdoDen, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.txtFrom, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.txtTo, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.rdoUnissue, dsConf.p_dsFuncConf.Tables(0))
            dsConf.SetCtlProp(Me.Name, Me.rdoReissue, dsConf.p_dsFuncConf.Tables(0))

            '2009.03 生協コード追加 Start
            dsConf.SetCtlProp(Me.Name, Me.rdoSeikyo, dsConf.p_dsFuncConf.Tables(0))
            '2009.03 生協コード追加 End

            dsConf = Nothing

            '2007/03/16 海外対応追加
            Me.tbbHome.Visible = False

            '初期処理
            LP_InitForm()

            ' Redraws once the combos have been filled by LP_InitForm, before the start of the
            ' operation is logged.
            Me.Refresh()

            '操作履歴ファイルを書く
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

        End If

    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LP_InitForm()

        'コンボボックス初期設定
        LPblnSetcboDate()

    End Sub

    ''' <summary>
    ''' フォームクローズ
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '画面設定情報ファイル
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA05")

        '履歴
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                    ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''' <summary>
    ''' フォームクロージング
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Only the base behaviour; closing is never cancelled here.
        MyBase.OnClosing(e)


    End Sub

    ''' <summary>
    ''' ボタンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub ctlToolBar_ButtonClick( _
                ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        ' Ends up holding the report key picked from the rows-per-page value; it is passed to
        ' GetConfInfo and PrepareReport.
        Dim strOutput As String
        Dim strwork As String = ""
        Dim rCode As System.Data.DataRow() = Nothing

        ' One handler serves both toolbars, so dispatch is by the toolbar's Name. The exit toolbar
        ' closes the form; on the main toolbar only buttons 2 and 3 do anything.
        Select Case CType(sender, ToolBar).Name
            Case "ctlToolBar_Exit"
                'クリックされたのがクローズボタンの時
                Me.Close()
            Case "ctlToolBar"
                'クリックされたのがプレビュー、印刷ボタンの時
                Select Case CType(sender, ToolBar).Buttons.IndexOf(e.Button)
                    ' Button 3 opens a preview dialog and button 2 prints directly. Both share the
                    ' validation, path and data steps below.
                    Case 2, 3
                        ' If the four-digit year format gives fewer than four characters, the
                        ' current yyMMdd date goes through GetSeireki with p_dsiTeranConf.
                        ' Characters 3 to 8 of that result are then passed to EditDateSrash and
                        ' the time is appended. Otherwise the year/month/day time string is built
                        ' directly.
                        If Format(Date.Now, "yyyy").Length < 4 Then
                            Me.strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
                        Else
                            Me.strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        'チェック処理
                        If LPblnDataCheck() = False Then Exit Sub

                        ' Cleared so that a path left over from an earlier click cannot hide a
                        ' failed lookup this time.
                        strSchemaPath = String.Empty

                        '出力件数によりレポートID選択
                        strOutput = strReportID_A
                        '各環境のスキーマファイル名を取得
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strOutput, "SCHEMA", _
                                  ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rCode) Then
                            ' A DBNull value leaves strSchemaPath empty, which is reported with
                            ' message 5 below.
                            If IsDBNull(rCode(0).Item("VALUE")) = False Then
                                strwork = rCode(0).Item("VALUE")
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strwork)
                            End If
                        End If

                        ' Cleared so the layout key below depends only on intMaxRows.
                        strOutput = Nothing

                        With ITZ99Z.p_ITZ09E
                            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), rCode) = True Then
                                '１ページの出力行数を取得する
                                intMaxRows = Val(rCode(0).Item("VALUE"))
                            End If
                        End With

                        ' For example, MAXROWS 8 selects layout B. For 10 or more, and for 0 or
                        ' less, no branch assigns anything, so strOutput stays Nothing for the
                        ' report lookup.
                        Select Case intMaxRows
                            Case 1 To 6
                                strOutput = strReportID_A
                            Case 7 To 9
                                strOutput = strReportID_B
                            Case Is >= 10
                        End Select

                        ' Reset for the same reason as strSchemaPath, so only this click's lookup
                        ' counts.
                        strReportPath = String.Empty

                        '該当レポート名からレポート名を取得
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strOutput, "REPORT", _
                                  ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rCode) Then
                            If IsDBNull(rCode(0).Item("VALUE")) = False Then
                                strwork = rCode(0).Item("VALUE")
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strwork)
                            End If
                        End If

                        ' The report path is checked before the schema path. Either being empty
                        ' shows its message and stops before the database is read.
                        If strReportPath = String.Empty Then
                            'レポートがなければエラー
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            Exit Sub
                        ElseIf strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                            Exit Sub
                        End If

                        'クリックされたのがプレビューか印刷ボタンの時
                        If LPblnCreateDS(LPstrMakeSQL()) = False Then Exit Sub

                        ' Disabled while the report form runs; re-enabled by the line after the
                        ' outer Select.
                        Me.Enabled = False

                        Dim frmITZ014 As New ITZP.ClsITZ014(ITZ99Z)
                        'ヘッダーフッター印字
                        frmITZ014.PrepareReport(strReportPath, strOutput, _
                                                dsTemp)
                        'プレビューモードで開く
                        If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                            frmITZ014.ShowDialog()
                            ' Slips are stamped only when ClsITZ014 reports a print and the
                            ' unissued option is selected. Reissue runs leave DNH_DHK_DT
                            ' unchanged.
                            If ITZ99Z.p_ITZ014_IsPrinted And _
                                rdoUnissue.Checked Then
                                If LPblnUpdDNH() = False Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                                End If
                            End If

                        Else
                            ' Direct printing follows the same stamping rule as the preview path.
                            frmITZ014.PrintReport()
                            If ITZ99Z.p_ITZ014_IsPrinted And _
                                rdoUnissue.Checked Then
                                If LPblnUpdDNH() = False Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                                End If
                            End If
                        End If
                        ' Drops the reference to the report form once printing is done.
                        frmITZ014 = Nothing
                End Select
        End Select
        '終了処理
        Me.Enabled = True


    End Sub

    ''' <summary>
    ''' データチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnDataCheck() As Boolean
        ' Collects every control that fails a check. SetCtlError then marks them all at once,
        ' using the message each control carries in its Tag.
        Dim cllError As New Collection
        Dim blnResult As Boolean
        '------------------------------------------------------
        '修正エラー解除　設定
        '------------------------------------------------------
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboNouhin)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboJyusin)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.chkOnline)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.chkTel)
        '------------------------------------------------------
        '必須チェック
        '------------------------------------------------------
        '型
        If Me.chkOnline.Checked = False AndAlso _
            Me.chkTel.Checked = False Then
            ' Both check boxes are flagged, but only chkOnline carries the message.
            Me.chkOnline.Tag = "受注形態を選択して下さい"
            cllError.Add(Me.chkOnline)
            cllError.Add(Me.chkTel)

        End If
        '納品日
        If Me.rdoNouhin.Checked = True AndAlso Trim(Me.cboNouhin.Text) = String.Empty Then
            ' The first combo entry is a run of spaces. Trim turns it into an empty string, so
            ' choosing it with the matching option fails here.
            Me.cboNouhin.Tag = "納品日を指定して下さい"
            cllError.Add(Me.cboNouhin)
        End If
        '受信日（電話受注日）
        If Me.rdoJyusin.Checked = True AndAlso Trim(Me.cboJyusin.Text) = String.Empty Then
            Me.cboJyusin.Tag = "受信日を指定して下さい"
            cllError.Add(Me.cboJyusin)
        End If

        '------------------------------------------------------
        'チェック処理結果の判断
        '------------------------------------------------------
        ITZ99Z.p_ITZ09C.SetCtlError(cllError)

        ' Valid only when no control was collected.
        If cllError.Count = 0 Then
            blnResult = True
        Else
            blnResult = False
        End If

        Return blnResult

    End Function

    ''' <summary>
    ''' SQL文字列リテラル用の値編集
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPstrSqlText(ByVal strValue As String) As String
        ' Doubles each single quote so the value stays inside a quoted SQL literal; for example,
        ' AB'C becomes AB''C.
        Return Replace(strValue, "'", "''")
    End Function

    ''' <summary>
    ''' SQL作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPstrMakeSQL() As String
        'SQL
        Dim strWork As String
        ' Set to 1 when both boxes are ticked, 2 for online only and 3 for phone only. It stays 0
        ' when neither is ticked, a case LPblnDataCheck rejects beforehand.
        Dim intOnline_Tel As Integer


        '7ﾚｺｰﾄずらし対応　項目：追加した項目は先頭に記述する
        strWork = "select "

        'ｲﾝﾎﾞｲｽ発行対応
        'ITTDNH項目
        strWork = strWork + " ITTDNH.DNH_SYA_CD, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_BST_CD, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_GRP_CD, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_MSE_CD, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_TRI_CD, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_NOU_DT, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_DEN_NO, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_DEN_EDA, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_DAT_KBN, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_SYA_NM, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_BST_NM, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_GRP_NM, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_MSE_NM, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_BUN_CD, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_DEN_KBN, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_TRI_NM1, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_TRI_NM2, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_TRI_NM3, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_HAT_DT, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_BIN, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_URI_KBN, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_BIKO, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_FIL_CHR1, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_FIL_CHR2, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_FIL_CHR3, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_FIL_CHR4, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_FIL_CHR5, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_FIL_NUM1, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_FIL_NUM2, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_FIL_NUM3, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_FIL_NUM4, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_FIL_NUM5, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_TNH_DT, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_TEL_DT, " & vbNewLine
        strWork = strWork + " ITTDNH.DNH_JTS_DT, " & vbNewLine
        'ITTDNM項目
        strWork = strWork + " ITTDNM.DNM_GYO_NO, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_JAN_CD, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_SHO_CD, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_HSH_CD, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_SHO_NM, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_SHO_KKK, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_SHO_IRO, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_SHO_SIZ, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_IRISU, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_HTN_SU, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_TANI, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_SU , " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_GEN_TAN, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_BAI_TAN, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_GEN_GAK, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_BAI_GAK, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_TEI_SU, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_TEI_HTN, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_TEI_GEN, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_TEI_BAI, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_TEI_GNK, " & vbNewLine
        strWork = strWork + " ITTDNM.DNM_TEI_BIK, " & vbNewLine

        ' Only Case Else exists, so these columns are always added. DNM_KPN_RYU has no trailing
        ' comma and must stay the last column before FROM.
        Select Case ITZ99Z.p_intChainMod
            Case Else
                'ITTDNM項目
                strWork = strWork + " ITTDNM.DNM_FIL_CHR1, " & vbNewLine
                strWork = strWork + " ITTDNM.DNM_FIL_CHR2, " & vbNewLine
                strWork = strWork + " ITTDNM.DNM_FIL_CHR3, " & vbNewLine
                strWork = strWork + " ITTDNM.DNM_FIL_CHR4, " & vbNewLine
                strWork = strWork + " ITTDNM.DNM_FIL_CHR5, " & vbNewLine
                strWork = strWork + " ITTDNM.DNM_FIL_NUM1, " & vbNewLine
                strWork = strWork + " ITTDNM.DNM_FIL_NUM2, " & vbNewLine
                strWork = strWork + " ITTDNM.DNM_FIL_NUM3, " & vbNewLine
                strWork = strWork + " ITTDNM.DNM_FIL_NUM4, " & vbNewLine
                strWork = strWork + " ITTDNM.DNM_FIL_NUM5, " & vbNewLine
                strWork = strWork + " ITTDNM.DNM_KPN_RYU " & vbNewLine
        End Select

        ' The left join keeps a header with no detail lines as one row whose detail fields are
        ' null. The join matches seven key columns, including the delivery date.
        strWork = strWork + " from ITTDNH left join ITTDNM " & vbNewLine
        strWork = strWork + " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbNewLine
        strWork = strWork + " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbNewLine
        strWork = strWork + " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbNewLine
        strWork = strWork + " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbNewLine
        strWork = strWork + " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbNewLine
        strWork = strWork + " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbNewLine
        strWork = strWork + " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbNewLine
        ' Every query in this class is limited to the chain and vendor codes held in ITZ99Z.
        strWork = strWork + " where ITTDNH.DNH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbNewLine
        '再発行対応
        strWork = strWork + " and ITTDNH.DNH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbNewLine

        '受信形態の選択
        If chkOnline.Checked = True Then
            'オンライン伝票発行がチェックされている場合
            If chkTel.Checked = True Then
                'かつ、電話受注伝票発行もしくはその他伝票発行もチェックされている場合
                intOnline_Tel = 1
            Else
                '電話伝票発行がチェックされていない場合
                intOnline_Tel = 2
                ' Online only: the slip must have a receive time and no phone time. Phone only
                ' reverses this, and with both ticked no source condition is added.
                strWork = strWork + " and ITTDNH.DNH_RCV_DT IS NOT NULL " & vbNewLine
                strWork = strWork + " and ITTDNH.DNH_TEL_DT IS NULL " & vbNewLine
            End If
        Else
            'オンライン伝票発行がチェックされていない場合
            If chkTel.Checked = True Then
                'かつ、電話受注伝票発行もしくはその他伝票発行がチェックされている場合
                intOnline_Tel = 3
                strWork = strWork + " and ITTDNH.DNH_RCV_DT IS NULL " & vbNewLine
                strWork = strWork + " and ITTDNH.DNH_TEL_DT IS NOT NULL " & vbNewLine
            End If
        End If

        ' The chosen combo text goes through CDate in VB and is embedded as text. Both sides are
        ' formatted down to the second, so only slips with exactly that timestamp match.
        If rdoJyusin.Checked = True Then
            '受信日が指定されている場合
            Select Case intOnline_Tel
                ' With both sources ticked, a slip matches if either its receive time or its phone
                ' time equals the chosen value.
                Case 1
                    'オンライン伝票発行、電話受注伝票発行かつその他伝票発行がチェックされている場合
                    strWork += " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strWork += "Format(CDATE('" & CDate(Me.cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                    strWork += " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strWork += "Format(CDATE('" & CDate(Me.cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbNewLine

                Case 2
                    'オンライン伝票発行がチェックされている場合
                    strWork += " and Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strWork += "Format(CDATE('" & CDate(Me.cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine

                Case 3
                    'かつ、電話受注伝票発行もしくはその他伝票発行がチェックされている場合
                    strWork += " and Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strWork += "Format(CDATE('" & CDate(Me.cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
            End Select
        End If

        ' The combo shows the date with slashes. CDate and Format turn it back into eight digits,
        ' which are compared unquoted with DNH_TNH_DT.
        If rdoNouhin.Checked = True Then
            '納品日が指定されている場合
            strWork = strWork + " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(Me.cboNouhin.Text), "yyyyMMdd") & vbNewLine
        End If

        ' With both bounds filled, BETWEEN includes both ends and compares the quoted slip numbers
        ' as text. With one bound, that number must match exactly; with none, slip number is not
        ' filtered.
        If rdoDen.Checked = True Then
            '伝票番号で指定されてる場合
            If Trim(Me.txtFrom.Text) <> String.Empty And Trim(Me.txtTo.Text) <> String.Empty Then
                strWork = strWork + " and ITTDNH.DNH_DEN_NO BETWEEN '" & LPstrSqlText(Trim(Me.txtFrom.Text)) & "' and '" & LPstrSqlText(Trim(Me.txtTo.Text)) & "'" & vbNewLine
            ElseIf Trim(Me.txtFrom.Text) <> String.Empty Then
                strWork = strWork + " and ITTDNH.DNH_DEN_NO = '" & LPstrSqlText(Trim(Me.txtFrom.Text)) & "'" & vbNewLine
            ElseIf Trim(Me.txtTo.Text) <> String.Empty Then
                strWork = strWork + " and ITTDNH.DNH_DEN_NO = '" & LPstrSqlText(Trim(Me.txtTo.Text)) & "'" & vbNewLine
            End If
        End If

        '2009.03 生協コード条件追加 Start   
        If rdoSeikyo.Checked = True Then
            '生協コードが指定されている場合
            strWork = strWork + " AND ITTDNH.DNH_GRP_CD =  '" & LPstrSqlText(Trim(cboSeikyo.Text)) & "'" & vbNewLine
        End If
        '2009.03 生協コード条件追加 End   

        '再発行対応
        '未発行、再発行の選択
        If rdoReissue.Checked Then
            '再発行だった場合
            strWork += " and ITTDNH.DNH_DHK_DT IS NOT NULL " & vbNewLine
        Else
            '未発行だった場合
            strWork += " and ITTDNH.DNH_DHK_DT IS NULL " & vbNewLine
        End If

        '2007.03.05 削除区分追加(物理削除が論理削除に変わったので)
        strWork += " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine

        '表示順序
        strWork = strWork + " order by ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO" & vbNewLine

        '再発行対応
        If ITZ99Z.p_intChainMod = 2 Then
            ' Two separate ITMTRI reads. The results are kept in fields because LPblnCreateDS
            ' writes them into every row.
            TRI_DATA0 = TRI_strData(0)
            TRI_DATA1 = TRI_strData(1)
        End If

        Return strWork

    End Function

    ''' <summary>
    ''' データセット作成用関数
    ''' </summary>
    ''' <param name="strSQL"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        ' Receives the config row for WSHENKAN.
        Dim rCode As System.Data.DataRow()
        Dim lngCOUNT As Integer = 0           'データカウンター

        'Web伝令変換用変数
        Dim blnWebConvert As Boolean

        ' A true WSHENKAN setting makes the three header dates go through GetWareki; a missing
        ' entry keeps them as raw text.
        If ITZ99Z.p_ITZ09E.GetConfInfo("WSHENKAN", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rCode) Then
            blnWebConvert = rCode(0).Item("VALUE")
        Else
            blnWebConvert = False
        End If

        'データセット作成
        dsTemp = Nothing
        ' A new DataSet on each call, so rows from an earlier run never reach the report. The
        ' schema at strSchemaPath must already have been resolved by the click handler.
        dsTemp = New DataSet
        '作成したスキーマ情報を取り込む
        dsTemp.ReadXmlSchema(strSchemaPath)

        With ITZ99Z.p_ITZ09D
            ' Reads through the shared p_oleRdr of p_ITZ09D, adding one report row per joined
            ' record.
            If .OpenReader(.p_oleRdr, strSQL) Then

                While .p_oleRdr.Read

                    ' Columns come from the loaded schema, so every RA05A_ name assigned below
                    ' must exist there.
                    tempDR = dsTemp.Tables(0).NewRow()

                    'データリーダーでレコードの内容を取り出す
                    tempDR("RA05A_SYA_CD") = .GetString(.p_oleRdr, "DNH_SYA_CD")
                    tempDR("RA05A_BST_CD") = .GetString(.p_oleRdr, "DNH_BST_CD")
                    tempDR("RA05A_GRP_CD") = .GetString(.p_oleRdr, "DNH_GRP_CD")
                    tempDR("RA05A_MSE_CD") = .GetString(.p_oleRdr, "DNH_MSE_CD")
                    tempDR("RA05A_TRI_CD") = .GetString(.p_oleRdr, "DNH_TRI_CD")
                    ' OrElse stops a null from reaching the comparison with 0. Null and 0 both
                    ' give an empty string, and any other value is converted or copied as text.
                    If IsDBNull(.p_oleRdr("DNH_NOU_DT")) OrElse .p_oleRdr("DNH_NOU_DT") = 0 Then
                        'データが０の場合
                        tempDR("RA05A_NOU_DT") = ""
                    Else
                        If blnWebConvert Then
                            '和暦に変換
                            tempDR("RA05A_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(.p_oleRdr("DNH_NOU_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            tempDR("RA05A_NOU_DT") = CStr(.p_oleRdr("DNH_NOU_DT"))
                        End If
                    End If
                    tempDR("RA05A_DEN_NO") = .GetString(.p_oleRdr, "DNH_DEN_NO")
                    tempDR("RA05A_DEN_EDA") = .GetString(.p_oleRdr, "DNH_DEN_EDA")
                    tempDR("RA05A_DAT_KBN") = .GetString(.p_oleRdr, "DNH_DAT_KBN")
                    tempDR("RA05A_SYA_NM") = .GetString(.p_oleRdr, "DNH_SYA_NM")
                    tempDR("RA05A_BST_NM") = .GetString(.p_oleRdr, "DNH_BST_NM")
                    tempDR("RA05A_GRP_NM") = .GetString(.p_oleRdr, "DNH_GRP_NM")
                    tempDR("RA05A_MSE_NM") = .GetString(.p_oleRdr, "DNH_MSE_NM")
                    tempDR("RA05A_BUN_CD") = .GetString(.p_oleRdr, "DNH_BUN_CD")
                    tempDR("RA05A_DEN_KBN") = .GetString(.p_oleRdr, "DNH_DEN_KBN")
                    tempDR("RA05A_TRI_NM1") = .GetString(.p_oleRdr, "DNH_TRI_NM1")
                    '<再発行対応>
                    If ITZ99Z.p_intChainMod = 2 Then
                        tempDR("RA05A_TRI_NM2") = TRI_DATA0
                        tempDR("RA05A_TRI_NM3") = TRI_DATA1
                    Else
                        tempDR("RA05A_TRI_NM2") = .GetString(.p_oleRdr, "DNH_TRI_NM2")
                        tempDR("RA05A_TRI_NM3") = .GetString(.p_oleRdr, "DNH_TRI_NM3")
                    End If
                    ' Order date follows the same null-or-zero rule as the delivery date.
                    If IsDBNull(.p_oleRdr("DNH_HAT_DT")) OrElse .p_oleRdr("DNH_HAT_DT") = 0 Then
                        'データが０の場合
                        tempDR("RA05A_HAT_DT") = ""
                    Else
                        If blnWebConvert Then
                            '和暦に変換
                            tempDR("RA05A_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(.p_oleRdr("DNH_HAT_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            tempDR("RA05A_HAT_DT") = CStr(.p_oleRdr("DNH_HAT_DT"))
                        End If
                    End If
                    tempDR("RA05A_BIN") = .GetString(.p_oleRdr, "DNH_BIN")
                    tempDR("RA05A_URI_KBN") = .GetString(.p_oleRdr, "DNH_URI_KBN")
                    tempDR("RA05A_BIKO") = .GetString(.p_oleRdr, "DNH_BIKO")
                    tempDR("RA05A_FIL_CHR1") = .GetString(.p_oleRdr, "DNH_FIL_CHR1")
                    tempDR("RA05A_FIL_CHR2") = .GetString(.p_oleRdr, "DNH_FIL_CHR2")
                    tempDR("RA05A_FIL_CHR3") = .GetString(.p_oleRdr, "DNH_FIL_CHR3")
                    tempDR("RA05A_FIL_CHR4") = .GetString(.p_oleRdr, "DNH_FIL_CHR4")
                    tempDR("RA05A_FIL_CHR5") = .GetString(.p_oleRdr, "DNH_FIL_CHR5")
                    tempDR("RA05A_FIL_NUM1") = .GetString(.p_oleRdr, "DNH_FIL_NUM1")
                    tempDR("RA05A_FIL_NUM2") = .GetString(.p_oleRdr, "DNH_FIL_NUM2")
                    tempDR("RA05A_FIL_NUM3") = .GetString(.p_oleRdr, "DNH_FIL_NUM3")
                    tempDR("RA05A_FIL_NUM4") = .GetString(.p_oleRdr, "DNH_FIL_NUM4")
                    tempDR("RA05A_FIL_NUM5") = .GetString(.p_oleRdr, "DNH_FIL_NUM5")
                    ' Only null counts as empty here, so a stored 0 is still converted or printed.
                    If IsDBNull(.p_oleRdr("DNH_TNH_DT")) Then
                        'データがNULLの場合
                        tempDR("RA05A_TNH_DT") = ""
                    Else
                        If blnWebConvert Then
                            '和暦に変換
                            tempDR("RA05A_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(.p_oleRdr("DNH_TNH_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            tempDR("RA05A_TNH_DT") = CStr(.p_oleRdr("DNH_TNH_DT"))
                        End If
                    End If
                    ' This date is copied as text and never goes through GetWareki.
                    If IsDBNull(.p_oleRdr("DNH_JTS_DT")) Then
                        'データがNULLの場合
                        tempDR("RA05A_JTS_DT") = ""
                    Else
                        tempDR("RA05A_JTS_DT") = CStr(.p_oleRdr("DNH_JTS_DT"))
                    End If
                    ' Detail fields are null on header-only rows; GetString and GetDouble are
                    ' given those nulls the same way as filled values.
                    tempDR("RA05A_GYO_NO") = .GetString(.p_oleRdr, "DNM_GYO_NO")
                    tempDR("RA05A_JAN_CD") = .GetString(.p_oleRdr, "DNM_JAN_CD")
                    tempDR("RA05A_SHO_CD") = .GetString(.p_oleRdr, "DNM_SHO_CD")
                    tempDR("RA05A_HSH_CD") = .GetString(.p_oleRdr, "DNM_HSH_CD")
                    tempDR("RA05A_SHO_NM") = .GetString(.p_oleRdr, "DNM_SHO_NM")
                    tempDR("RA05A_SHO_KKK") = .GetString(.p_oleRdr, "DNM_SHO_KKK")
                    tempDR("RA05A_SHO_IRO") = .GetString(.p_oleRdr, "DNM_SHO_IRO")
                    tempDR("RA05A_SHO_SIZ") = .GetString(.p_oleRdr, "DNM_SHO_SIZ")
                    ' Quantities and amounts go through GetDouble; codes and names go through
                    ' GetString.
                    tempDR("RA05A_IRISU") = .GetDouble(.p_oleRdr, "DNM_IRISU")
                    tempDR("RA05A_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")
                    tempDR("RA05A_TANI") = .GetString(.p_oleRdr, "DNM_TANI")
                    tempDR("RA05A_SU") = .GetDouble(.p_oleRdr, "DNM_SU")
                    tempDR("RA05A_GEN_TAN") = .GetDouble(.p_oleRdr, "DNM_GEN_TAN")
                    tempDR("RA05A_BAI_TAN") = .GetDouble(.p_oleRdr, "DNM_BAI_TAN")
                    tempDR("RA05A_GEN_GAK") = .GetDouble(.p_oleRdr, "DNM_GEN_GAK")
                    tempDR("RA05A_BAI_GAK") = .GetDouble(.p_oleRdr, "DNM_BAI_GAK")
                    tempDR("RA05A_TEI_SU") = .GetDouble(.p_oleRdr, "DNM_TEI_SU")
                    tempDR("RA05A_TEI_HTN") = .GetDouble(.p_oleRdr, "DNM_TEI_HTN")
                    tempDR("RA05A_TEI_GEN") = .GetDouble(.p_oleRdr, "DNM_TEI_GEN")
                    tempDR("RA05A_TEI_BAI") = .GetDouble(.p_oleRdr, "DNM_TEI_BAI")
                    tempDR("RA05A_TEI_GNK") = .GetDouble(.p_oleRdr, "DNM_TEI_GNK")
                    tempDR("RA05A_TEI_BIK") = .GetDouble(.p_oleRdr, "DNM_TEI_BIK")
                    ' Detail filler fields go into the CHR6–10 and NUM6–10 columns, so they do not
                    ' overwrite the header's filler columns 1 to 5.
                    tempDR("RA05A_FIL_CHR6") = .GetString(.p_oleRdr, "DNM_FIL_CHR1")
                    tempDR("RA05A_FIL_CHR7") = .GetString(.p_oleRdr, "DNM_FIL_CHR2")
                    tempDR("RA05A_FIL_CHR8") = .GetString(.p_oleRdr, "DNM_FIL_CHR3")
                    tempDR("RA05A_FIL_CHR9") = .GetString(.p_oleRdr, "DNM_FIL_CHR4")
                    tempDR("RA05A_FIL_CHR10") = .GetString(.p_oleRdr, "DNM_FIL_CHR5")
                    tempDR("RA05A_FIL_NUM6") = .GetString(.p_oleRdr, "DNM_FIL_NUM1")
                    tempDR("RA05A_FIL_NUM7") = .GetString(.p_oleRdr, "DNM_FIL_NUM2")
                    tempDR("RA05A_FIL_NUM8") = .GetString(.p_oleRdr, "DNM_FIL_NUM3")
                    tempDR("RA05A_FIL_NUM9") = .GetString(.p_oleRdr, "DNM_FIL_NUM4")
                    tempDR("RA05A_FIL_NUM10") = .GetString(.p_oleRdr, "DNM_FIL_NUM5")
                    tempDR("RA05A_KPN_RYU") = .GetString(.p_oleRdr, "DNM_KPN_RYU")

                    ' Counts the rows added, so an empty result can be told apart from a filled
                    ' one after the loop.
                    lngCOUNT = lngCOUNT + 1

                    dsTemp.Tables(0).Rows.Add(tempDR)

                End While

                ' Closed and cleared so the next OpenReader on p_oleRdr starts from a closed
                ' reader.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing


                ' With no rows, message 10 is shown and False stops the print in the caller.
                If lngCOUNT = 0 Then
                    'データが０件だった場合
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                    Return False
                Else
                    Return True
                End If
            Else
                ' Closing is attempted with errors ignored. No Return follows, so the Boolean
                ' function yields its default False and the caller stops.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception

                End Try
            End If
        End With

    End Function

    ''' <summary>
    ''' 伝票発行日時の更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnUpdDNH() As Boolean
        ' Rebuilds the LPstrMakeSQL conditions against ITTDNH alone and stamps DNH_DHK_DT with
        ' strNow. Any filter changed in LPstrMakeSQL must be changed here too, or the stamped set
        ' will differ from the printed one.
        Dim strUpd As String
        strUpd = "update ITTDNH set "
        ' strNow is written as quoted text, in the same form built at the start of the click.
        strUpd = strUpd & "DNH_DHK_DT = '" & strNow & "'"
        strUpd = strUpd & " where ITTDNH.DNH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbNewLine
        '再発行対応
        strUpd = strUpd + " and ITTDNH.DNH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbNewLine

        '受信形態の選択
        If chkOnline.Checked = True Then
            'オンライン伝票発行がチェックされている場合
            If chkTel.Checked = False Then
                ' Same source rule as the query: online only or phone only restrict the two
                ' timestamps; both ticked adds nothing.
                strUpd = strUpd + " and ITTDNH.DNH_RCV_DT IS NOT NULL " & vbNewLine
                strUpd = strUpd + " and ITTDNH.DNH_TEL_DT IS NULL " & vbNewLine
            End If
        Else
            'オンライン伝票発行がチェックされていない場合
            If chkTel.Checked = True Then
                'かつ、電話受注伝票発行もしくはその他伝票発行がチェックされている場合
                strUpd = strUpd + " and ITTDNH.DNH_RCV_DT IS NULL " & vbNewLine
                strUpd = strUpd + " and ITTDNH.DNH_TEL_DT IS NOT NULL " & vbNewLine
            End If


        End If

        ' Unlike the query, this always ORs both timestamp columns, and the online/phone
        ' conditions above still apply.
        If rdoJyusin.Checked = True Then
            '受信日が指定されている場合
            strUpd = strUpd + " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
            strUpd = strUpd + "Format(CDATE('" & CDate(Me.cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
            strUpd = strUpd + " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
            strUpd = strUpd + "Format(CDATE('" & CDate(Me.cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbNewLine

        End If

        ' Same eight-digit delivery-date comparison as the query.
        If rdoNouhin.Checked = True Then
            '納品日が指定されている場合
            strUpd = strUpd + " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(Me.cboNouhin.Text), "yyyyMMdd") & vbNewLine
        End If

        ' Same slip-number rules as the query: BETWEEN for two bounds, equality for one.
        If rdoDen.Checked = True Then
            '伝票番号で指定されてる場合
            If Trim(Me.txtFrom.Text) <> String.Empty And Trim(Me.txtTo.Text) <> String.Empty Then
                strUpd = strUpd + " and ITTDNH.DNH_DEN_NO BETWEEN '" & LPstrSqlText(Trim(Me.txtFrom.Text)) & "' and '" & LPstrSqlText(Trim(Me.txtTo.Text)) & "'" & vbNewLine
            ElseIf Trim(Me.txtFrom.Text) <> String.Empty Then
                strUpd = strUpd + " and ITTDNH.DNH_DEN_NO = '" & LPstrSqlText(Trim(Me.txtFrom.Text)) & "'" & vbNewLine
            ElseIf Trim(Me.txtTo.Text) <> String.Empty Then
                strUpd = strUpd + " and ITTDNH.DNH_DEN_NO = '" & LPstrSqlText(Trim(Me.txtTo.Text)) & "'" & vbNewLine
            End If
        End If

        ' Same code filter as the query.
        If rdoSeikyo.Checked = True Then
            '生協コードが指定されている場合
            strUpd = strUpd + " AND ITTDNH.DNH_GRP_CD =  '" & LPstrSqlText(Trim(cboSeikyo.Text)) & "'" & vbNewLine
        End If

        '再発行対応
        '未発行、再発行の選択
        If rdoReissue.Checked Then
            '再発行だった場合
            strUpd += " and ITTDNH.DNH_DHK_DT IS NOT NULL " & vbNewLine
        Else
            '未発行だった場合
            strUpd += " and ITTDNH.DNH_DHK_DT IS NULL " & vbNewLine
        End If

        '2007.03.05 削除区分追加(物理削除が論理削除に変わったので)
        strUpd += " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine

        ' Success follows Execute directly. On False the caller shows message 91 with its own
        ' text.
        If ITZ99Z.p_ITZ09D.Execute(strUpd) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' レポートプレビュー起動関数
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PrintReport() As Boolean
        ' Re-resolves the report path from MAXROWS and prints the dsTemp already loaded, with no
        ' preview, no schema lookup and no DNH_DHK_DT update.
        Dim rCode As System.Data.DataRow()
        Dim strOutput As String             'レポート選択用文字列
        Dim strwork As String = ""

        ' When dsTemp is Nothing nothing runs, and the function returns its default False.
        If Not IsNothing(dsTemp) Then
            strOutput = Nothing

            'Cystal Report 関係の変数定義
            With ITZ99Z.p_ITZ09E
                If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), rCode) = True Then
                    '１ページの出力行数を取得する
                    intMaxRows = Val(rCode(0).Item("VALUE"))
                End If
            End With

            '出力件数によりレポートID選択

            Select Case intMaxRows
                ' Same rows-per-page mapping as in the click handler.
                Case 1 To 6
                    strOutput = strReportID_A
                Case 7 To 9
                    strOutput = strReportID_B
                Case Is >= 10
            End Select

            strReportPath = String.Empty


            '該当レポート名からレポート名を取得
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strOutput, "REPORT", _
                      ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rCode) Then
                If IsDBNull(rCode(0).Item("VALUE")) = False Then
                    strwork = rCode(0).Item("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strwork)
                End If
            End If

            ' A missing report shows message 4 and returns False before any report form is made.
            If strReportPath = String.Empty Then
                'レポートがなければエラー
                ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                Return False
            Else
                Dim frmITZ014 As New ITZP.ClsITZ014(ITZ99Z)
                'ヘッダーフッター印字
                frmITZ014.PrepareReport(strReportPath, strOutput, _
                                        dsTemp)
                'dataset を使用した印刷
                If (frmITZ014.PrintReport()) = False Then
                    Return False
                Else
                    Return True
                End If
            End If
        End If
    End Function

    '*****************************************************************************************
    'Module Name   :   LPblnSetcboDate()
    'Function      :   コンボボックスに日付と生協コードをセットする
    'Parameter     :   なし
    'Return        :   なし
    'Common Var    :   なし
    'Create        :   2007/03/01(Tue)
    '*****************************************************************************************
    Private Sub LPblnSetcboDate()      '//ita追加

        ' Fills cboJyusin with receive and phone times merged, cboNouhin with delivery dates and
        ' cboSeikyo with group codes, all read from non-deleted ITTDNH rows of the current chain
        ' and vendor.
        Dim strSQLWork As String            'SQL文作成領域

        'ITTDNHの最大レコード数21件
        strSQLWork = " SELECT DISTINCT ITTDNH.DNH_RCV_DT as " & _
                                "RCV_DT" & vbNewLine  '//受信日

        strSQLWork += " FROM ITTDNH " & vbNewLine

        strSQLWork += " where ITTDNH.DNH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbNewLine
        strSQLWork += " and ITTDNH.DNH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
        strSQLWork += " and ITTDNH.DNH_RCV_DT IS NOT NULL" & vbNewLine

        '2007.03.05 削除区分追加(物理削除が論理削除に変わったので)
        strSQLWork += " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine

        'ソートさせたほうがコード的にすっきりしそうですが
        'dsTempを使い回している都合上、していますが
        strSQLWork += " ORDER BY ITTDNH.DNH_RCV_DT DESC" 'ソート

        ' Index 0 is a run of spaces meaning "no date chosen"; real entries start at index 1.
        Dim strConbiItem(0) As Object       '//コンボボックス日付用、配列
        strConbiItem(0) = New Object        '//宣言、日付用、１カラム作成

        strConbiItem(0) = "         "       '//全日付入力

        Dim ctlcnt As Integer               '//コンボボックスのカウンタ
        Dim cnt As Integer                  '//ループのカウンタ
        Dim cnt2 As Integer                 '//入力項目挿入時のループ

        ctlcnt = 0                          '//コンボボックスのカウント、０、日付以外

        With ITZ99Z.p_ITZ09D
            ' Receive times arrive newest first and are appended from index 1 onward, so the list
            ' starts sorted in descending order.
            If .OpenReader(.p_oleRdr, strSQLWork) Then
                While .p_oleRdr.Read
                    ctlcnt = ctlcnt + 1                         '//コンボボックスのカウント＠１
                    ReDim Preserve strConbiItem(ctlcnt)         '//配列の拡張
                    strConbiItem(ctlcnt) = New Object           '//宣言

                    strConbiItem(ctlcnt) = .GetString(.p_oleRdr, "RCV_DT")   '//日付挿入
                End While
            End If
            ' The reader is closed after this block whether or not OpenReader succeeded.
            .p_oleRdr.Close()
            .p_oleRdr = Nothing
        End With

        'ITTDNHの最大レコード数21件
        strSQLWork = " SELECT DISTINCT ITTDNH.DNH_TEL_DT as " & _
                                "TEL_DT " & vbNewLine  '//受信日

        strSQLWork += " FROM ITTDNH " & vbNewLine

        strSQLWork += " where ITTDNH.DNH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbNewLine
        strSQLWork += " and ITTDNH.DNH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
        strSQLWork += " and ITTDNH.DNH_TEL_DT IS NOT NULL" & vbNewLine

        '2007.03.05 削除区分追加(物理削除が論理削除に変わったので)
        strSQLWork += " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine

        'ソートさせたほうがコード的にすっきりしそうですが
        'dsTempを使い回している都合上、していますが
        strSQLWork += " ORDER BY ITTDNH.DNH_TEL_DT DESC " 'ソート

        With ITZ99Z.p_ITZ09D
            ' Each phone time is merged into the descending list. For example, with entries
            ' "C","A" and a read of "B": "C" is greater so the loop moves on, "A" is smaller so
            ' "B" is inserted before it, giving "C","B","A". Equal text is skipped.
            If .OpenReader(.p_oleRdr, strSQLWork) Then
                While .p_oleRdr.Read
                    For cnt = 1 To ctlcnt           '//データの挿入
                        ' Comparisons use the text from GetString, so the order follows how the
                        ' timestamps are written out as strings.
                        If strConbiItem(cnt) = .GetString(.p_oleRdr, "TEL_DT") Then
                            '//カウンタが最終項目に到達するまでにまったく同じ項目があれば抜ける
                            GoTo L_NEXTREAD
                        ElseIf strConbiItem(cnt) > .GetString(.p_oleRdr, "TEL_DT") Then
                            '//比較対象の日付のほうが新しい場合は次の項目へ
                        ElseIf strConbiItem(cnt) < .GetString(.p_oleRdr, "TEL_DT") Then
                            '//カウンタが最終項目に到達するまでに比較して読込んだ日付が新しければ
                            'そこに挿入
                            ctlcnt = ctlcnt + 1                     '//コンボボックスのカウント＠１
                            ' The array grows by one before shifting, so the last entry has room
                            ' to move up.
                            ReDim Preserve strConbiItem(ctlcnt)     '//配列の生成
                            strConbiItem(ctlcnt) = New Object       '//宣言
                            ' The shift runs from the end down to the insertion point, so no entry
                            ' is overwritten before it has moved.
                            For cnt2 = ctlcnt - 1 To cnt Step -1
                                '//挿入以降を１つずつずらし挿入の隙間を作る
                                strConbiItem(cnt2 + 1) = strConbiItem(cnt2)
                            Next
                            strConbiItem(cnt) = .GetString(.p_oleRdr, "TEL_DT")                 '//挿入
                            GoTo L_NEXTREAD
                        End If
                    Next cnt


                    ' Reached only when the loop ends without a jump: the list is empty or the new
                    ' time is older than every entry, so it goes last.
                    ctlcnt = ctlcnt + 1                         '//コンボボックスのカウント＠１
                    ReDim Preserve strConbiItem(ctlcnt)         '//配列の拡張
                    strConbiItem(ctlcnt) = New Object           '//宣言
                    strConbiItem(ctlcnt) = .GetString(.p_oleRdr, "TEL_DT")   '//日付挿入
L_NEXTREAD:
                End While
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            End If
        End With

        ' A copy of the array is added, because strConbiItem is reused for the next combos.
        cboJyusin.Items.Clear()
        cboJyusin.Items.AddRange(CType(strConbiItem.Clone(), Object()))

        'SQL文を生成
        strSQLWork = ""


        'ITTDNHの最大レコード数21件 20件ではコボのMAX16文字+日付で少なかったので拡張
        strSQLWork += " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbNewLine
        strSQLWork += " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbNewLine
        strSQLWork += " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbNewLine

        strSQLWork += " FROM ITTDNH " & vbNewLine

        strSQLWork += " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbNewLine
        strSQLWork += " And ITTDNH.DNH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
        strSQLWork += " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbNewLine

        '2007.03.05 削除区分追加(物理削除が論理削除に変わったので)
        strSQLWork += " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine

        'ソートさせたほうがコード的にすっきりしそうですが
        'dsTempを使い回している都合上、していますが
        strSQLWork += " ORDER BY Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbNewLine
        strSQLWork += " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbNewLine
        strSQLWork += " Mid(ITTDNH.DNH_TNH_DT,7,2) DESC" 'ソート

        ' GetCboString is handed strConbiItem and the query; the length check below decides
        ' whether cboNouhin is reloaded.
        ITZ99Z.p_ITZ09G.GetCboString(strConbiItem, 0, strSQLWork, True)

        ' If the delivery list comes back empty, cboNouhin keeps its old items and the group-code
        ' query below is skipped, so cboSeikyo is not loaded either.
        If strConbiItem.GetLength(0) <> 0 Then
            cboNouhin.Items.Clear()
            cboNouhin.Items.AddRange(CType(strConbiItem.Clone, Object()))

            '2009.03 生協コード追加 Start
            strSQLWork = ""
            ' Distinct group codes in ascending order, with no date or null filter.
            strSQLWork += " SELECT DISTINCT DNH_GRP_CD" & vbNewLine

            strSQLWork += " FROM ITTDNH " & vbNewLine

            strSQLWork += " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbNewLine
            strSQLWork += " And ITTDNH.DNH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
            strSQLWork += " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine
            strSQLWork += " ORDER BY DNH_GRP_CD" & vbNewLine

            ITZ99Z.p_ITZ09G.GetCboString(strConbiItem, 0, strSQLWork, True)

            If strConbiItem.GetLength(0) <> 0 Then
                cboSeikyo.Items.Clear()
                cboSeikyo.Items.AddRange(CType(strConbiItem.Clone, Object()))
            End If
            '2009.03 生協コード追加 End
        End If

    End Sub

    '*****************************************************************************************
    'Module Name   :   TRI_strData
    'Function      :   取引先テーブルから値を取得する
    'Parameter     :   i（0：カナ名、1：電話番号）
    'Return        :   取得した値
    'Common Var    :   なし
    'Create        :   2008/02/12(Tue)
    '*****************************************************************************************
    Private Function TRI_strData(ByVal i As Integer) As String
        ' Stays Nothing when no ITMTRI row is read, or when i is anything but 0 or 1.
        Dim strReturn As String
        Dim strWork As String

        'データリーダーでレコードの内容を取り出す
        strWork = "SELECT * " & vbNewLine
        strWork = strWork & "FROM " & "ITMTRI" & vbNewLine
        strWork = strWork & "WHERE TRI_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbNewLine
        strWork = strWork & "AND TRI_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
        strWork = strWork & "AND TRI_DEL_F = 0" & vbNewLine

        With ITZ99Z.p_ITZ09D
            ' If several rows match, the last one read decides the value.
            If .OpenReader(.p_oleRdr, strWork) Then
                While .p_oleRdr.Read
                    Select Case i
                        Case 0
                            strReturn = .GetString(.p_oleRdr, "TRI_TRI_KANA")
                        Case 1
                            strReturn = .GetString(.p_oleRdr, "TRI_TEL")
                    End Select

                End While

                .p_oleRdr.Close()
                .p_oleRdr = Nothing

            Else
                ' Closing after a failed open is attempted with errors ignored, and the function
                ' still returns.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                    'エラーが出ても無視
                End Try
            End If

        End With

        ' Gives the kana name for 0 and the phone for 1, as read from ITMTRI.
        TRI_strData = strReturn

    End Function

End Class
