''' <summary>
''' Export screen for corrected shipment slips. It filters by member co-op, corrected delivery date
''' and send time, checks the path and that rows exist, then hands the rows to ClsPRISATRO024 as
''' fixed-length or CSV.
''' </summary>
Public Class ClsPRISATRO052
    Inherits ITZP.ClsITZ013


    ''' <summary>
    ''' Carries the chain and vendor codes that scope every query in this form, and the helper
    ''' objects p_ITZ09A to p_ITZ09G used for settings, database access, combo filling and messages.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' This class reads it for nothing itself; it only passes it on to each ClsPRISATRO024 created
    ''' in Button_Click.
    ''' </summary>
    Private PRISATRO099 As ClsPRISATRO099

    ''' <summary>
    ''' LP_CreateDataSet rebuilds it on each export before it goes to ClsPRISATRO024. It holds the
    ''' joined slip rows under the table name ITTSSHMS and keeps the last export's rows until the
    ''' next one.
    ''' </summary>
    Public dsTemp As DataSet
    ''' <summary>
    ''' Each click of btnSubmit sets it to the current time, then replaces it with the text in
    ''' strTime. That text goes to the ClsPRISATRO024 constructor as the export time.
    ''' </summary>
    Public p_STRUpdateTime As String  '連携ファイルセットアップに使うデータ
    ''' <summary>
    ''' Holds the formatted export time, which is "yyyy/MM/dd HH:mm:ss" on the usual path, before it
    ''' is copied into p_STRUpdateTime.
    ''' </summary>
    Public strTime As String
#Region "定数"

    ''' <summary>
    ''' This is the key for SetFrmProp. The settings table that OnLoad reads is named "CLSITC052",
    ''' and LPstrGetFuncInfo reads it under that name.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ClsPRISATRO052"
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Standalone use: builds its own ITZ99Z, with False, and PRISATRO099.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '       この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '       InitializeComponent() 呼び出しの後で初期化を追加します
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ' Both fields must be set here, before the form is shown, because OnLoad uses ITZ99Z at
        ' once to restore settings, fill the combo boxes and write the start history.
        PRISATRO099 = New ClsPRISATRO099
    End Sub

    ''' <summary>
    ''' Shares the caller's ITZ99Z and PRISATRO099, so chain and vendor codes come from the calling
    ''' screen.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099)
        MyBase.New()

        '       この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' From here on, the queries filter on the chain and vendor codes held by the caller's
        ' ITZ99Z, not on codes of this form's own.
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099
        '       InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
#End Region

#Region "FOM LOAD"
    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：フォームロード処理
    ''戻り値：なし
    ''機能説明 ：設定情報の復元、初期表示設定、操作履歴の書き込みを行う。
    ''備考 ：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        'メッセージBOX表示状態の復元
        If ITZ99Z.p_ITZ09E.GetConfFile("ITCP", "PRISATRO05", "CLSITC052") = True Then
            ' Stored form properties are applied only when the config file for
            ' ITCP/PRISATRO05/CLSITC052 was read.
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(c_STRMODCONF, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITC052"))
            End With
        End If
        '初期状態の設定
        LP_SetDisplayStatus()
        ' Fills the member co-op, send time and delivery date lists from ITTSSH for the current
        ' chain and vendor, so it relies on ITZ99Z having been set by a constructor.
        LPblnSetCboBox()

        ' Repaints the form once the lists are filled, before the start entry goes into the
        ' operation history.
        Me.Refresh()

        '操作履歴データの書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub
#End Region

#Region "フォーム設定情報"
    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：起動時の情報設定
    ''戻り値：なし
    ''機能説明 ：起動時の情報を設定する。
    ''備考　：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Private Sub LP_SetDisplayStatus()
        ' With the main toolbar hidden, only ctlToolBar_Exit is left to close the form, through
        ' the first button handled in ctlToolBar_ButtonClick.
        ctlToolBar.Visible = False
    End Sub
#End Region

#Region "ボタン押下処理"
    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：コントロールボックスのボタン操作: 右上の[×]
    ''戻り値：なし
    ''機能説明 ：コントロールボックスのボタン操作処理を行う。
    ''備考 ：コントロールボックスのボタン操作処理を行う。
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：フォームのCLOSED情報の出力
    ''戻り値：なし
    ''機能説明 ：フォームのCLOSED情報の出力
    ''備考　：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'メッセージBOX表示状態の保存
        ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO05", "CLSITC052")
        '操作履歴データの書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：個別ファンクションボタン関連処理
    ''戻り値：なし
    ''機能説明 ：個別ファンクションボタン関連処理
    ''備考　：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        ' A fresh instance is made for each export and released once its result message has been
        ' shown.
        Dim objPRISATRO024 As ClsPRISATRO024                           'データ出力処理用クラス
        ' Collects the controls in error. Each one gets its message in Tag first, and SetCtlError
        ' then marks them all at once.
        Dim colMsg As New Collection

        ' Takes the current time as text in the current culture. The next test decides how it is
        ' reformatted.
        p_STRUpdateTime = Date.Now.ToString()
        ' The year part is checked for fewer than four characters. Only then is the text rebuilt
        ' from the yyMMdd form through GetSeireki, using the first table of p_dsiTeranConf.
        If Format$(CDate(p_STRUpdateTime), "yyyy").Length < 4 Then
            ' Takes six characters from position 3 of the GetSeireki result and passes them to
            ' EditDateSrash, then appends a space and HH:mm:ss from the clock.
            strTime = (ITZ99Z.p_ITZ09B.EditDateSrash(Mid$(ITZ99Z.p_ITZ09B.GetSeireki(Format$(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6))) & " " & Format$(Date.Now, "HH:mm:ss")
        Else
            ' Usual path: the time text is parsed back with CDate and written as a 19-character
            ' "yyyy/MM/dd HH:mm:ss" string.
            strTime = Format$(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss")

        End If
        ' p_STRUpdateTime is overwritten with the formatted text and handed to ClsPRISATRO024 as the
        ' export time.
        p_STRUpdateTime = strTime
        'エラー表示の解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSndFrom)
        ' Error marks from an earlier click are cleared first, so only the problems found in this
        ' run are shown.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSndTo)
        ' txtpath is cleared here and again at the start of LP_PathCheckProc.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)

        'チェック処理
        If cboSndFrom.Text.Trim = "" Then
            ' With From empty, an error is raised only when To holds a keyword that needs a From
            ' value. A To that is a send time is allowed and is matched exactly by the query
            ' builders.
            If cboSndTo.Text.Trim <> "" Then
                ' These three keywords are the fixed entries that LPblnSetcboSoshinDT puts at the
                ' top of the To list.
                If cboSndTo.Text = "のみ" Or cboSndTo.Text = "以前" Or cboSndTo.Text = "以降" Then
                    ' SetCtlError shows the text stored in Tag as the error message for this
                    ' control.
                    cboSndFrom.Tag = "日付を選択してください。"
                    colMsg.Add(cboSndFrom)
                End If
            End If
        Else
            If cboSndTo.Text.Trim <> "" Then
                ' Compared as text. Both lists are filled with the "yyyyMMdd hh:mm" pattern, so
                ' for two send times an earlier day and hour sort first, and From must not sort
                ' after To.
                If cboSndFrom.Text > cboSndTo.Text Then
                    cboSndFrom.Tag = "日付の整合性に誤りがあります"
                    ' Both combo boxes are marked, but only cboSndFrom carries the message in Tag.
                    colMsg.Add(cboSndFrom)
                    colMsg.Add(cboSndTo)
                End If
            End If
        End If

        ' Any input error stops here, before the path check, so the file at txtpath is not opened
        ' and no query runs.
        If colMsg.Count > 0 Then
            'メッセージの設定
            ITZ99Z.p_ITZ09C.SetCtlError(colMsg)
            ' The cursor has not been changed yet, so there is nothing to restore.
            Exit Sub
        End If

        ' The path check runs first and opens the file for writing, which creates it but leaves an
        ' existing one untouched. If the count check then finds nothing, a new file stays empty and an
        ' existing one as it was.
        If LP_PathCheckProc() = True Then    'パスチェック処理
            ' Runs a COUNT over the same filters. It shows its own message and returns False when
            ' the count is zero or the query cannot be read.
            If LP_DataCheckProc() = True Then    '該当データのカウント処理
                'カーソルの変更
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' Rebuilds dsTemp from the current filters; it must run before dsTemp is handed to
                ' ClsPRISATRO024.
                Call LP_CreateDataSet()

                '処理用クラスインスタンス化
                objPRISATRO024 = New ClsPRISATRO024(ITZ99Z, PRISATRO099, p_STRUpdateTime)
                ' This is the same untrimmed text that LP_PathCheckProc opened to test the path.
                objPRISATRO024.strFileName = txtpath.Text
                ' The two branches differ only in strFileID and strFormat. ClsPRISATRO024 receives the
                ' same data set and file name either way.
                If rdoFixed.Checked = True Then
                    'データセットコピー
                    objPRISATRO024.dsTemp = dsTemp
                    '固定長データ出力
                    objPRISATRO024.strFileID = "FSYFMT"
                    ' "FIXED" goes with the file ID "FSYFMT", and the CSV branch pairs "CSV" with
                    ' "CSYFMT". ClsPRISATRO024 receives both values.
                    objPRISATRO024.strFormat = "FIXED"
                    '処理実行
                    If objPRISATRO024.ControlProc() = False Then
                        '「データ出力に失敗しました。」
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                    Else
                        '「データ出力完了しました。」
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                    End If

                Else
                    'データセットコピー
                    objPRISATRO024.dsTemp = dsTemp
                    'CSVデータ出力
                    objPRISATRO024.strFileID = "CSYFMT"
                    ' This branch runs whenever rdoFixed is unchecked, so every selection other
                    ' than rdoFixed produces CSV.
                    objPRISATRO024.strFormat = "CSV"
                    '処理実行
                    If objPRISATRO024.ControlProc() = False Then
                        '「データ出力に失敗しました。」
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                    Else
                        '「データ出力完了しました。」
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                    End If
                End If
                ' The cursor is set back only after the message box closes, so the wait cursor
                ' stays up while the message is shown.
                objPRISATRO024 = Nothing
                ''カーソルの変更
                Me.Cursor = System.Windows.Forms.Cursors.Default

            End If
        End If

    End Sub

#End Region

#Region "データセット設定"

    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：出力データのデータセット作成
    ''戻り値：なし
    ''機能説明 ：
    ''備考 ：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Private Function LP_CreateDataSet() As String
        ' Rounding mode for the co-op amount, read from the numSeigak ROUNDOPERATION setting. A
        ' setting of 2 gives "1" (Round); a missing setting falls back to 1 and gives "0" (Fix).
        Dim cNumber As String = LPgetOpeRound("numSeigak", 1)
        ' Rounding mode for the cost amount, read the same way from numGengak. It is used only in
        ' the SSM_GEN_GAK expression.
        Dim tNumber As String = LPgetOpeRound("numGengak", 1)

        ' A new DataSet is made here, but dsTemp is set to Nothing again just before OpenDataSet.
        ' The export therefore sends whatever OpenDataSet leaves in dsTemp.
        dsTemp = Nothing
        dsTemp = New DataSet

        'データセット作成用SELECT文
        Dim strSQL As String = "SELECT "
        ' The query uses Access SQL (IIf, Switch, Fix, Int, Sgn, Format, square-bracket names).
        ' Header columns keep their own names as aliases, so ClsPRISATRO024 sees ITTSSH field
        ' names.
        strSQL += "  ITTSSH.SSH_SYA_CD   AS SSH_SYA_CD   " & vbCrLf          'ｼｽﾃﾑ得意先ｺｰﾄﾞ
        strSQL += ",ITTSSH.SSH_BST_CD   AS SSH_BST_CD   " & vbCrLf          'ｼｽﾃﾑ部門ｺｰﾄﾞ
        strSQL += ",ITTSSH.SSH_MSE_CD   AS SSH_MSE_CD   " & vbCrLf          '見捨数ｺｰﾄﾞ
        strSQL += ",ITTSSH.SSH_SEI_CD   AS SSH_SEI_CD   " & vbCrLf          '生協ｺｰﾄﾞ
        strSQL += ",ITTSSH.SSH_TRI_CD   AS SSH_TRI_CD   " & vbCrLf          '取引先ｺｰﾄﾞ
        strSQL += ",ITTSSH.SSH_NOU_DT   AS SSH_NOU_DT   " & vbCrLf          '納品日付
        strSQL += ",ITTSSH.SSH_DEN_NO   AS SSH_DEN_NO   " & vbCrLf          '伝票№
        strSQL += ",ITTSSH.SSH_REN_NO   AS SSH_REN_NO   " & vbCrLf          '連番№
        strSQL += ",ITTSSH.SSH_CMH_NO   AS SSH_CMH_NO   " & vbCrLf          '注文№
        strSQL += ",ITTSSH.SSH_DAT_KBN  AS SSH_DAT_KBN  " & vbCrLf          '種別
        strSQL += ",ITTSSH.SSH_SOU_CD   AS SSH_SOU_CD   " & vbCrLf          '送信者コード
        strSQL += ",ITTSSH.SSH_NYT_NO   AS SSH_NYT_NO   " & vbCrLf          '入力№
        strSQL += ",ITTSSH.SSH_GYO_MSG  AS SSH_GYO_MSG  " & vbCrLf          '行メッセージ
        strSQL += ",ITTSSH.SSH_DAT_DT   AS SSH_DAT_DT   " & vbCrLf          '伝送日付
        strSQL += ",ITTSSH.SSH_TCY_DT   AS SSH_TCY_DT   " & vbCrLf          '訂正日付
        strSQL += ",ITTSSH.SSH_SHU_DT   AS SSH_SHU_DT   " & vbCrLf          '集計済区分
        strSQL += ",ITTSSH.SSH_BUN_CD   AS SSH_BUN_CD   " & vbCrLf          '分類コード
        strSQL += ",ITTSSH.SSH_DEN_KBN  AS SSH_DEN_KBN  " & vbCrLf          '伝票区分
        strSQL += ",ITTSSH.SSH_KTO_CD   AS SSH_KTO_CD   " & vbCrLf          '課税コード
        strSQL += ",ITTSSH.SSH_URI_CD   AS SSH_URI_CD   " & vbCrLf          '売上区分コード
        strSQL += ",ITTSSH.SSH_NBA_CD   AS SSH_NBA_CD   " & vbCrLf          '値場所コード
        strSQL += ",ITTSSH.SSH_MSG      AS SSH_MSG      " & vbCrLf          'メッセージ
        strSQL += ",ITTSSH.SSH_TOK_KBN  AS SSH_TOK_KBN  " & vbCrLf          '特売区分
        strSQL += ",ITTSSH.SSH_KIK_CD   AS SSH_KIK_CD   " & vbCrLf          '期間コード
        strSQL += ",ITTSSH.SSH_HAT_DT   AS SSH_HAT_DT   " & vbCrLf          '発生日付
        strSQL += ",ITTSSH.SSH_DNH_KBN  AS SSH_DNH_KBN  " & vbCrLf          '伝票非承認区分
        strSQL += ",ITTSSH.SSH_SYA_KANA AS SSH_SYA_KANA " & vbCrLf          '社名カナ
        strSQL += ",ITTSSH.SSH_SYA_NM   AS SSH_SYA_NM   " & vbCrLf          '社名漢字
        strSQL += ",ITTSSH.SSH_MSE_KANA AS SSH_MSE_KANA " & vbCrLf          '見捨ｶﾅ名
        strSQL += ",ITTSSH.SSH_MSE_NM   AS SSH_MSE_NM   " & vbCrLf          '見捨漢字名
        strSQL += ",ITTSSH.SSH_HSI_CD   AS SSH_HSI_CD   " & vbCrLf          '請求書コード
        strSQL += ",ITTSSH.SSH_NOS_CD   AS SSH_NOS_CD   " & vbCrLf          '納品書コード
        strSQL += ",ITTSSH.SSH_SEI_KANA AS SSH_SEI_KANA " & vbCrLf          '生協名カナ
        strSQL += ",ITTSSH.SSH_SEI_NM   AS SSH_SEI_NM   " & vbCrLf          '生協名漢字
        strSQL += ",ITTSSH.SSH_NOS_KANA AS SSH_NOS_KANA " & vbCrLf          '納品書カナ
        strSQL += ",ITTSSH.SSH_NOS_NM   AS SSH_NOS_NM   " & vbCrLf          '納品書漢字
        strSQL += ",ITTSSH.SSH_JCK_CD   AS SSH_JCK_CD   " & vbCrLf          '事業所コード
        strSQL += ",ITTSSH.SSH_SSB_CD   AS SSH_SSB_CD   " & vbCrLf          '送信先コード
        strSQL += ",ITTSSH.SSH_NTS_CD   AS SSH_NTS_CD   " & vbCrLf          '仲介コード
        strSQL += ",ITTSSH.SSH_KAG_NO   AS SSH_KAG_NO   " & vbCrLf          '加工区分
        strSQL += ",ITTSSH.SSH_OKR_NO   AS SSH_OKR_NO   " & vbCrLf          'お届け№
        strSQL += ",ITTSSH.SSH_USO_CD   AS SSH_USO_CD   " & vbCrLf          '売直積送
        strSQL += ",ITTSSH.SSH_USO_NM   AS SSH_USO_NM   " & vbCrLf          '売直積送名
        strSQL += ",ITTSSH.SSH_USO_REN  AS SSH_USO_REN  " & vbCrLf          '売直積送連番
        strSQL += ",ITTSSH.SSH_BUT_MSG  AS SSH_BUT_MSG  " & vbCrLf          '物流用メッセージ
        strSQL += ",ITTSSH.SSH_NDN_KBN  AS SSH_NDN_KBN  " & vbCrLf          '納品書印字区分
        strSQL += ",ITTSSH.SSH_ROT_KBN  AS SSH_ROT_KBN  " & vbCrLf          'ラベル発行対象区分
        strSQL += ",ITTSSH.SSH_NGK_GOU  AS SSH_NGK_GOU  " & vbCrLf          '(内容参考)伝票合計
        strSQL += ",ITTSSH.SSH_TNH_DT   AS SSH_TNH_DT   " & vbCrLf          '(内容参考)納品日
        strSQL += ",ITTSSH.SSH_SHT_DT   AS SSH_SHT_DT   " & vbCrLf          '(内容参考)出荷日
        strSQL += ",ITTSSH.SSH_SJU_DT   AS SSH_SJU_DT   " & vbCrLf          '(内容参考)出荷時重量
        strSQL += ",ITTSSH.SSH_STO_KBN  AS SSH_STO_KBN  " & vbCrLf          '(受信状態)取込区分
        strSQL += ",ITTSSH.SSH_SKI_CD   AS SSH_SKI_CD   " & vbCrLf          '(受信状態)承認コード
        strSQL += ",ITTSSH.SSH_SMSG     AS SSH_SMSG     " & vbCrLf          '(受信状態)メッセージ
        strSQL += ",ITTSSH.SSH_SKD_NO   AS SSH_SKD_NO   " & vbCrLf          '(受信状態)取込データ検索№
        strSQL += ",ITTSSH.SSH_STE_KBN  AS SSH_STE_KBN  " & vbCrLf          '(送信状態)属性訂正区分
        strSQL += ",ITTSSH.SSH_SND_KBN  AS SSH_SND_KBN  " & vbCrLf          '(送信状態)送信区分
        strSQL += ",ITTSSH.SSH_SRO_KBN  AS SSH_SRO_KBN  " & vbCrLf          '(送信状態)再送区分
        strSQL += ",ITTSSH.SSH_SNS_MSG  AS SSH_SNS_MSG  " & vbCrLf          '(送信状態)ﾒｯｾｰｼﾞ
        strSQL += ",ITTSSH.SSH_SSI_DT   AS SSH_SSI_DT   " & vbCrLf          '(送信状態)送信日付
        strSQL += ",ITTSSH.SSH_SNG_GOU  AS SSH_SNG_GOU  " & vbCrLf          '(送信状態)伝票合計
        strSQL += ",ITTSSH.SSH_SSI_CD   AS SSH_SSI_CD   " & vbCrLf          '(送信状態)送信先コード
        strSQL += ",ITTSSH.SSH_SSI_KANA AS SSH_SSI_KANA " & vbCrLf          '(送信状態)送信先カナ
        strSQL += ",ITTSSH.SSH_SSI_NM   AS SSH_SSI_NM   " & vbCrLf          '(送信状態)送信先名
        strSQL += ",ITTSSH.SSH_SSE_KANA AS SSH_SSE_KANA " & vbCrLf          '(送信状態)送信元カナ
        strSQL += ",ITTSSH.SSH_SSE_NM   AS SSH_SSE_NM   " & vbCrLf          '(送信状態)送信元名
        strSQL += ",ITTSSH.SSH_SNS_CD   AS SSH_SNS_CD   " & vbCrLf          '(送信状態)最終操作者コード
        strSQL += ",ITTSSH.SSH_SNS_KANA AS SSH_SNS_KANA " & vbCrLf          '(送信状態)最終操作者カナ
        strSQL += ",ITTSSH.SSH_SNS_NM   AS SSH_SNS_NM   " & vbCrLf          '(送信状態)最終操作者名
        strSQL += ",ITTSSH.SSH_FIL_CHR1 AS SSH_FIL_CHR1 " & vbCrLf          '汎用項目１
        strSQL += ",ITTSSH.SSH_FIL_CHR2 AS SSH_FIL_CHR2 " & vbCrLf          '汎用項目２
        strSQL += ",ITTSSH.SSH_FIL_CHR3 AS SSH_FIL_CHR3 " & vbCrLf          '汎用項目３
        strSQL += ",ITTSSH.SSH_FIL_CHR4 AS SSH_FIL_CHR4 " & vbCrLf          '汎用項目４
        strSQL += ",ITTSSH.SSH_FIL_CHR5 AS SSH_FIL_CHR5 " & vbCrLf          '汎用項目５
        strSQL += ",ITTSSH.SSH_FIL_NUM1 AS SSH_FIL_NUM1 " & vbCrLf          '汎用項目１
        strSQL += ",ITTSSH.SSH_FIL_NUM2 AS SSH_FIL_NUM2 " & vbCrLf          '汎用項目２
        strSQL += ",ITTSSH.SSH_FIL_NUM3 AS SSH_FIL_NUM3 " & vbCrLf          '汎用項目３
        strSQL += ",ITTSSH.SSH_FIL_NUM4 AS SSH_FIL_NUM4 " & vbCrLf          '汎用項目４
        strSQL += ",ITTSSH.SSH_FIL_NUM5 AS SSH_FIL_NUM5 " & vbCrLf          '汎用項目５
        strSQL += ",ITTSSH.SSH_STS_DT   AS SSH_STS_DT   " & vbCrLf          'ｼｽﾃﾑ日付
        strSQL += ",ITTSSH.SSH_PRF_DT   AS SSH_PRF_DT   " & vbCrLf          'ﾌｧｲﾙ処理済日付
        strSQL += ",ITTSSH.SSH_SHH_DT   AS SSH_SHH_DT   " & vbCrLf          '承認日付
        strSQL += ",ITTSSH.SSH_SHO_KBN  AS SSH_SHO_KBN  " & vbCrLf          '処理区分
        strSQL += ",ITTSSH.SSH_JYO_KBN  AS SSH_JYO_KBN  " & vbCrLf          '状態区分
        strSQL += ",ITTSSH.SSH_SJN_DT   AS SSH_SJN_DT   " & vbCrLf          '出荷時重量
        strSQL += ",ITTSSH.SSH_SHS_DT   AS SSH_SHS_DT   " & vbCrLf          '出荷日付
        strSQL += ",ITTSSH.SSH_JYO_FLG  AS SSH_JYO_FLG  " & vbCrLf          '状態フラグ
        strSQL += ",ITTSSH.SSH_ADD_KBN  AS SSH_ADD_KBN  " & vbCrLf          '生成区分
        strSQL += ",ITTSSH.SSH_ADD_DT   AS SSH_ADD_DT   " & vbCrLf          '生成日付
        strSQL += ",ITTSSH.SSH_UPD_KBN  AS SSH_UPD_KBN  " & vbCrLf          '更新区分
        strSQL += ",ITTSSH.SSH_UPD_DT   AS SSH_UPD_DT   " & vbCrLf          '更新日付
        strSQL += ",ITTSSH.SSH_DEL_F    AS SSH_DEL_F    " & vbCrLf          '削除フラグ
        '明細項目設定
        strSQL += ",ITTSSM.SSM_SYA_CD   AS SSM_SYA_CD   " & vbCrLf          'ｼｽﾃﾑ得意先ｺｰﾄﾞ
        ' Detail columns from ITTSSM follow. Most pass through under their own names; only the
        ' amounts and a few counts and dates below are replaced from ITTSSS.
        strSQL += ",ITTSSM.SSM_BST_CD   AS SSM_BST_CD   " & vbCrLf          'ｼｽﾃﾑ部門ｺｰﾄﾞ
        strSQL += ",ITTSSM.SSM_MSE_CD   AS SSM_MSE_CD   " & vbCrLf          '見捨数ｺｰﾄﾞ
        strSQL += ",ITTSSM.SSM_SEI_CD   AS SSM_SEI_CD   " & vbCrLf          '生協ｺｰﾄﾞ
        strSQL += ",ITTSSM.SSM_TRI_CD   AS SSM_TRI_CD   " & vbCrLf          '取引先ｺｰﾄﾞ
        strSQL += ",ITTSSM.SSM_NOU_DT   AS SSM_NOU_DT   " & vbCrLf          '納品日付
        strSQL += ",ITTSSM.SSM_DEN_NO   AS SSM_DEN_NO   " & vbCrLf          '伝票№
        strSQL += ",ITTSSM.SSM_REN_NO   AS SSM_REN_NO   " & vbCrLf          '連番№
        strSQL += ",ITTSSM.SSM_GYO_NO   AS SSM_GYO_NO   " & vbCrLf          '行№
        strSQL += ",ITTSSM.SSM_CMH_NO   AS SSM_CMH_NO   " & vbCrLf          '注文№
        strSQL += ",ITTSSM.SSM_MHD_NO   AS SSM_MHD_NO   " & vbCrLf          '見積№
        strSQL += ",ITTSSM.SSM_ITF_CD   AS SSM_ITF_CD   " & vbCrLf          '標準商品コード
        strSQL += ",ITTSSM.SSM_JAN_CD   AS SSM_JAN_CD   " & vbCrLf          '識別コード
        strSQL += ",ITTSSM.SSM_KJN_CD   AS SSM_KJN_CD   " & vbCrLf          '基準番号
        strSQL += ",ITTSSM.SSM_HSH_CD   AS SSM_HSH_CD   " & vbCrLf          '発清商品コード
        strSQL += ",ITTSSM.SSM_SHO_CD   AS SSM_SHO_CD   " & vbCrLf          '生協商品コード
        strSQL += ",ITTSSM.SSM_SHO_KANA AS SSM_SHO_KANA " & vbCrLf          '生協商品名カナ
        strSQL += ",ITTSSM.SSM_SHO_NM   AS SSM_SHO_NM   " & vbCrLf          '生協商品名
        strSQL += ",ITTSSM.SSM_SIZ_CD   AS SSM_SIZ_CD   " & vbCrLf          'サイズコード
        strSQL += ",ITTSSM.SSM_IRO_CD   AS SSM_IRO_CD   " & vbCrLf          '色コード
        strSQL += ",ITTSSM.SSM_SIZ_KANA AS SSM_SIZ_KANA " & vbCrLf          'サイズ名カナ
        strSQL += ",ITTSSM.SSM_IRO_KANA AS SSM_IRO_KANA " & vbCrLf          '色名カナ
        strSQL += ",ITTSSM.SSM_HTN_KBN  AS SSM_HTN_KBN  " & vbCrLf
        strSQL += ",ITTSSM.SSM_IRISU    AS SSM_IRISU    " & vbCrLf          '入数
        strSQL += ",ITTSSM.SSM_SU_FU    AS SSM_SU_FU    " & vbCrLf          '数量不定フラグ
        strSQL += ",ITTSSM.SSM_TEI_SU   AS SSM_TEI_SU   " & vbCrLf          '提示数
        strSQL += ",ITTSSM.SSM_TEI_TAN  AS SSM_TEI_TAN  " & vbCrLf          '提示原単価
        strSQL += ",ITTSSM.SSM_TEI_GNK  AS SSM_TEI_GNK  " & vbCrLf          '提示原価金額
        strSQL += ",ITTSSM.SSM_TEI_BIK  AS SSM_TEI_BIK  " & vbCrLf          '提示粗利益額
        strSQL += ",ITTSSM.SSM_BAN_SU   AS SSM_BAN_SU   " & vbCrLf          '番数
        strSQL += ",ITTSSM.SSM_SEI_GEN  AS SSM_SEI_GEN  " & vbCrLf          '生協原単価
        strSQL += ",ITTSSM.SSM_GEN_TAN  AS SSM_GEN_TAN  " & vbCrLf          '原単価
        strSQL += ",ITTSSM.SSM_BAI_TAN  AS SSM_BAI_TAN  " & vbCrLf          '売上単価
        strSQL += ",ITTSSM.SSM_KIN_FU   AS SSM_KIN_FU   " & vbCrLf          '金額不定フラグ
        ' When an ITTSSS row exists for the line, the co-op amount is recomputed from SSS_SU times
        ' SSM_SEI_GEN instead of taking SSM_SEI_GAK. cNumber picks the rounding: '0' truncates
        ' toward zero, '1' uses Round, which rounds halves to even, '2' rounds the absolute value
        ' up, then restores the sign, and any other value truncates. Example: 3 × 10.1 = 30.3
        ' gives 30, 30 and 31; 5 × 0.5 = 2.5 gives 2, 2 and 3; 3 × 1 = 3 gives 3 in every mode.
        strSQL += ",IIf(IsNull([ITTSSS.SSS_SU]),[ITTSSM.SSM_SEI_GAK]," & vbCrLf
        ' cNumber is written into the SQL as a quoted literal. The test '1'='1' is therefore fixed
        ' when the string is built, and every row uses the same rounding mode.
        strSQL += "  Switch('" & cNumber & "'='0',Fix([ITTSSS.SSS_SU] * ITTSSM.SSM_SEI_GEN)" & vbCrLf
        strSQL += "        ,'" & cNumber & "'='1',Round([ITTSSS.SSS_SU] * ITTSSM.SSM_SEI_GEN)" & vbCrLf
        ' Mode '2' rounds away from zero for either sign. With SSS_SU -3 and SEI_GEN 10.1: -3 ×
        ' 10.1 = -30.3, Int gives -31, negating gives 31, and Sgn(-3) makes it -31.
        strSQL += "        ,'" & cNumber & "'='2',-Int(-Abs(ITTSSS.SSS_SU) * ITTSSM.SSM_SEI_GEN) * Sgn(ITTSSS.SSS_SU)" & vbCrLf
        ' The TRUE branch catches every other mode text. A setting of 4 gives "3", and a negative
        ' setting gives a negative text; both end up here and truncate like mode '0'.
        strSQL += "        ,TRUE,Fix([ITTSSS.SSS_SU] * ITTSSM.SSM_SEI_GEN)" & vbCrLf
        strSQL += "  )" & vbCrLf
        strSQL += ")  AS SSM_SEI_GAK" & vbCrLf          '生協金額
        ' Cost amount: same three modes as the co-op amount, but driven by tNumber and multiplying
        ' by SSM_GEN_TAN. Without an ITTSSS row, the stored SSM_GEN_GAK is kept.
        strSQL += ",IIf(IsNull([ITTSSS.SSS_SU]),[ITTSSM.SSM_GEN_GAK]," & vbCrLf
        strSQL += "  Switch('" & tNumber & "'='0',Fix([ITTSSS.SSS_SU] * ITTSSM.SSM_GEN_TAN)" & vbCrLf
        strSQL += "        ,'" & tNumber & "'='1',Round([ITTSSS.SSS_SU] * ITTSSM.SSM_GEN_TAN)" & vbCrLf
        strSQL += "        ,'" & tNumber & "'='2',-Int(-Abs(ITTSSS.SSS_SU) * ITTSSM.SSM_GEN_TAN) * Sgn(ITTSSS.SSS_SU)" & vbCrLf
        strSQL += "        ,TRUE,Fix([ITTSSS.SSS_SU] * ITTSSM.SSM_GEN_TAN)" & vbCrLf
        strSQL += "  )" & vbCrLf
        strSQL += ")  AS SSM_GEN_GAK" & vbCrLf          '原価金額
        strSQL += ",IIf(IsNull([ITTSSS.SSS_SU]),[ITTSSM.SSM_BAI_GAK]," & vbCrLf
        ' The sales amount takes its mode per row from ITTDSH.DSH_SSG_KBN, not from the settings,
        ' and divides by SSM_BAN_SU. A zero SSM_BAN_SU is replaced by 1 so the division cannot
        ' fail. Example: 5 × 100 / 3 = 166.67, which gives 166 in mode 0 and 167 in modes 1 and 2.
        strSQL += "  Switch(ITTDSH.DSH_SSG_KBN='0',Fix([ITTSSS.SSS_SU] * ITTSSM.SSM_BAI_TAN / IIf(ITTSSM.SSM_BAN_SU=0,1,ITTSSM.SSM_BAN_SU))" & vbCrLf
        strSQL += "        ,ITTDSH.DSH_SSG_KBN='1',Round([ITTSSS.SSS_SU] * ITTSSM.SSM_BAI_TAN / IIf(ITTSSM.SSM_BAN_SU=0,1,ITTSSM.SSM_BAN_SU))" & vbCrLf
        strSQL += "        ,ITTDSH.DSH_SSG_KBN='2',-Int(-Abs(ITTSSS.SSS_SU) * ITTSSM.SSM_BAI_TAN / IIf(ITTSSM.SSM_BAN_SU=0,1,ITTSSM.SSM_BAN_SU)) * Sgn(ITTSSS.SSS_SU)" & vbCrLf
        strSQL += "        ,TRUE,Fix([ITTSSS.SSS_SU] * ITTSSM.SSM_BAI_TAN / IIf(ITTSSM.SSM_BAN_SU=0,1,ITTSSM.SSM_BAN_SU))" & vbCrLf
        strSQL += "  )" & vbCrLf
        strSQL += ")  AS SSM_BAI_GAK" & vbCrLf          '売上金額
        ' These detail columns are copied unchanged. Only SSM_HTK_KBN and SSM_HDK_KBN further down
        ' are exported under aliases that differ from their column names.
        strSQL += ",ITTSSM.SSM_LOT_NO   AS SSM_LOT_NO   " & vbCrLf          '口石
        strSQL += ",ITTSSM.SSM_SBR_CD   AS SSM_SBR_CD   " & vbCrLf          '信番CD
        strSQL += ",ITTSSM.SSM_PAR_MSU  AS SSM_PAR_MSU  " & vbCrLf          '真数
        strSQL += ",ITTSSM.SSM_PAR_DSU  AS SSM_PAR_DSU  " & vbCrLf          '芝数
        strSQL += ",ITTSSM.SSM_KPN_SU   AS SSM_KPN_SU   " & vbCrLf          '口数
        strSQL += ",ITTSSM.SSM_KPN_RYU  AS SSM_KPN_RYU  " & vbCrLf          '口パーセント
        strSQL += ",ITTSSM.SSM_SJA_CD   AS SSM_SJA_CD   " & vbCrLf          '資材掛率該当者
        strSQL += ",ITTSSM.SSM_SJN_CD   AS SSM_SJN_CD   " & vbCrLf          '資材返品該当者
        strSQL += ",ITTSSM.SSM_SSH_CD   AS SSM_SSH_CD   " & vbCrLf          '掛率商品CD
        strSQL += ",ITTSSM.SSM_SHT_IRI  AS SSM_SHT_IRI  " & vbCrLf          '商品掛率用入数
        strSQL += ",ITTSSM.SSM_SSH_KANA AS SSM_SSH_KANA " & vbCrLf          '商品掛率名カナ
        strSQL += ",ITTSSM.SSM_SIR_SU   AS SSM_SIR_SU   " & vbCrLf          '資材数
        strSQL += ",ITTSSM.SSM_STN_SU   AS SSM_STN_SU   " & vbCrLf          '資材提示数
        strSQL += ",ITTSSM.SSM_STN_KBN  AS SSM_STN_KBN  " & vbCrLf          '資材単位区分
        strSQL += ",ITTSSM.SSM_SNS_GEN  AS SSM_SNS_GEN  " & vbCrLf          '資材原単価
        strSQL += ",ITTSSM.SSM_SNS_GAK  AS SSM_SNS_GAK  " & vbCrLf          '資材原価金額
        strSQL += ",ITTSSM.SSM_SZI_KBN  AS SSM_SZI_KBN  " & vbCrLf          '資材消税区分
        strSQL += ",ITTSSM.SSM_SZI_RIT  AS SSM_SZI_RIT  " & vbCrLf          '資材消税率
        strSQL += ",ITTSSM.SSM_SNO_CD   AS SSM_SNO_CD   " & vbCrLf          '掛率先コード
        strSQL += ",ITTSSM.SSM_SNO_NM   AS SSM_SNO_NM   " & vbCrLf          '掛率先名
        strSQL += ",ITTSSM.SSM_SSI_SIT  AS SSM_SSI_SIT  " & vbCrLf          '掛率開始№
        strSQL += ",ITTSSM.SSM_SSI_DT   AS SSM_SSI_DT   " & vbCrLf          '掛率切替日
        strSQL += ",ITTSSM.SSM_FIL_CHR1 AS SSM_FIL_CHR1 " & vbCrLf          '汎用項目１
        strSQL += ",ITTSSM.SSM_FIL_CHR2 AS SSM_FIL_CHR2 " & vbCrLf          '汎用項目２
        strSQL += ",ITTSSM.SSM_FIL_CHR3 AS SSM_FIL_CHR3 " & vbCrLf          '汎用項目３
        strSQL += ",ITTSSM.SSM_FIL_CHR4 AS SSM_FIL_CHR4 " & vbCrLf          '汎用項目４
        strSQL += ",ITTSSM.SSM_FIL_CHR5 AS SSM_FIL_CHR5 " & vbCrLf          '汎用項目５
        strSQL += ",ITTSSM.SSM_FIL_NUM1 AS SSM_FIL_NUM1 " & vbCrLf          '汎用項目１
        strSQL += ",ITTSSM.SSM_FIL_NUM2 AS SSM_FIL_NUM2 " & vbCrLf          '汎用項目２
        strSQL += ",ITTSSM.SSM_FIL_NUM3 AS SSM_FIL_NUM3 " & vbCrLf          '汎用項目３
        strSQL += ",ITTSSM.SSM_FIL_NUM4 AS SSM_FIL_NUM4 " & vbCrLf          '汎用項目４
        strSQL += ",ITTSSM.SSM_FIL_NUM5 AS SSM_FIL_NUM5 " & vbCrLf          '汎用項目５
        strSQL += ",ITTSSM.SSM_STS_DT   AS SSM_STS_DT   " & vbCrLf          'ｼｽﾃﾑ日付
        ' Exported under the alias SSM_HUT_KBN, so code reading dsTemp must use that name, not
        ' SSM_HTK_KBN.
        strSQL += ",ITTSSM.SSM_HTK_KBN  AS SSM_HUT_KBN  " & vbCrLf          '発継区分
        ' Exported under the alias SSM_HID_KBN rather than the column name SSM_HDK_KBN.
        strSQL += ",ITTSSM.SSM_HDK_KBN  AS SSM_HID_KBN  " & vbCrLf          '発継区分(元商品)
        strSQL += ",ITTSSM.SSM_USE_DT   AS SSM_USE_DT   " & vbCrLf          '更新日付
        strSQL += ",ITTSSM.SSM_ADD_KBN  AS SSM_ADD_KBN  " & vbCrLf          '生成区分
        strSQL += ",ITTSSM.SSM_ADD_DT   AS SSM_ADD_DT   " & vbCrLf          '生成日付
        strSQL += ",ITTSSM.SSM_UPD_KBN  AS SSM_UPD_KBN  " & vbCrLf          '更新区分
        strSQL += ",ITTSSM.SSM_UPD_DT   AS SSM_UPD_DT   " & vbCrLf          '更新日付
        strSQL += ",ITTSSM.SSM_DEL_F    AS SSM_DEL_F    " & vbCrLf          '削除フラグ
        '生協経由の欠品の場合、再出荷データの行№をセット
        strSQL += ",IIf(IsNull([ITTSSS.SSS_SEI_GYO]),[ITTSSM.SSM_SEI_GYO],[ITTSSS.SSS_SEI_GYO]) AS SSM_SEI_GYO  " & vbCrLf          '生協請求行№
        'ただし、生協経由の欠品の場合、出荷日付が空のため、納品日付をセット
        strSQL += ",IIf(IsNull([ITTSSS.SSS_SEI_DT]),[ITTSSM.SSM_SEI_DT],[ITTSSS.SSS_SEI_DT]) AS SSM_SEI_DT " & vbCrLf                          '生協請求日付
        ' Without an ITTSSS row, SSM_SHO_DT is filled from ITTSSM.SSM_SEI_DT, the same source as
        ' the SSM_SEI_DT fallback above.
        strSQL += ",IIf(IsNull([ITTSSS.SSS_SHO_DT]),[ITTSSM.SSM_SEI_DT],[ITTSSS.SSS_SHO_DT]) AS SSM_SHO_DT " & vbCrLf          '処理日付
        ' The order count comes from ITTSSS.SSS_STN_SU when a row exists, and from SSM_HTN_SU
        ' otherwise.
        strSQL += ",IIf(IsNull([ITTSSS.SSS_STN_SU]),[ITTSSM.SSM_HTN_SU],[ITTSSS.SSS_STN_SU]) AS SSM_HTN_SU " & vbCrLf          '発注数
        ' This uses the same SSS_SU that drives the three amount formulas, so the exported
        ' quantity and the recomputed amounts come from one value.
        strSQL += ",IIf(IsNull([ITTSSS.SSS_SU]),[ITTSSM.SSM_SU],[ITTSSS.SSS_SU]) AS SSM_SU " & vbCrLf          '数量
        ' ITTSSH is joined to ITTSSM on eight key columns, to ITTSSS on those plus the line
        ' number, and to ITTDSH on the header's eight keys. The parentheses are needed because
        ' Access requires nested joins to be bracketed.
        strSQL += " FROM (( ITTSSH " & vbCrLf
        strSQL += " LEFT JOIN ITTSSM " & vbCrLf
        strSQL += "     ON  (ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD)  " & vbCrLf  '依頼主コード
        strSQL += "     AND (ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD)  " & vbCrLf  '部門コード
        strSQL += "     AND (ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD)  " & vbCrLf  '見捨数コード
        strSQL += "     AND (ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD)  " & vbCrLf  '生協コード
        strSQL += "     AND (ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD)  " & vbCrLf  '取引先コード
        strSQL += "     AND (ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT)  " & vbCrLf  '納品日付
        strSQL += "     AND (ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO)  " & vbCrLf  '伝票番号
        strSQL += "     AND (ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO)) " & vbCrLf  '連番号（伝票内連番）
        ' When a detail line has no ITTSSS row, every ITTSSS column is Null, and each IIf above
        ' falls back to the ITTSSM value.
        strSQL += " LEFT JOIN ITTSSS " & vbCrLf
        strSQL += "     ON  (ITTSSS.SSS_SYA_CD = ITTSSM.SSM_SYA_CD)  " & vbCrLf  '得意先コード
        strSQL += "     AND (ITTSSS.SSS_BST_CD = ITTSSM.SSM_BST_CD)  " & vbCrLf  '部門コード
        strSQL += "     AND (ITTSSS.SSS_MSE_CD = ITTSSM.SSM_MSE_CD)  " & vbCrLf  '見捨数コード
        strSQL += "     AND (ITTSSS.SSS_SEI_CD = ITTSSM.SSM_SEI_CD)  " & vbCrLf  '生協コード
        strSQL += "     AND (ITTSSS.SSS_TRI_CD = ITTSSM.SSM_TRI_CD)  " & vbCrLf  '取引先コード
        strSQL += "     AND (ITTSSS.SSS_NOU_DT = ITTSSM.SSM_NOU_DT)  " & vbCrLf  '納品日付
        strSQL += "     AND (ITTSSS.SSS_DEN_NO = ITTSSM.SSM_DEN_NO)  " & vbCrLf  '伝票№
        strSQL += "     AND (ITTSSS.SSS_REN_NO = ITTSSM.SSM_REN_NO)  " & vbCrLf  '連番№
        strSQL += "     AND (ITTSSS.SSS_GYO_NO = ITTSSM.SSM_GYO_NO))  " & vbCrLf  '行№
        strSQL += " LEFT JOIN ITTDSH " & vbCrLf
        strSQL += "     ON  (ITTSSH.SSH_SYA_CD = ITTDSH.DSH_SYA_CD)  " & vbCrLf  '得意先コード
        strSQL += "     AND (ITTSSH.SSH_BST_CD = ITTDSH.DSH_BST_CD)  " & vbCrLf  '部門コード
        strSQL += "     AND (ITTSSH.SSH_MSE_CD = ITTDSH.DSH_MSE_CD)  " & vbCrLf  '見捨数コード
        strSQL += "     AND (ITTSSH.SSH_SEI_CD = ITTDSH.DSH_SEI_CD)  " & vbCrLf  '生協コード
        strSQL += "     AND (ITTSSH.SSH_TRI_CD = ITTDSH.DSH_TRI_CD)  " & vbCrLf  '取引先コード
        strSQL += "     AND (ITTSSH.SSH_NOU_DT = ITTDSH.DSH_NOU_DT)  " & vbCrLf  '納品日付
        strSQL += "     AND (ITTSSH.SSH_DEN_NO = ITTDSH.DSH_DEN_NO)  " & vbCrLf  '伝票№
        strSQL += "     AND (ITTSSH.SSH_REN_NO = ITTDSH.DSH_REN_NO)  " & vbCrLf  '連番№

        '条件
        strSQL += " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf  '得意先コード
        strSQL += " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        ' Only slips that have a shipping send time are exported; the send time lists are built
        ' under the same condition.
        strSQL += " AND   ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        'カレンダー追加
        If Trim(cboSndFrom.Text) <> "" Then
            If Trim(cboSndTo.Text) <> "" Then
                Select Case Trim(cboSndTo.Text)
                    Case "のみ"
                        strSQL += " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                        strSQL += "Format('" & cboSndFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以前"
                        strSQL += " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') <= "
                        strSQL += "Format('" & cboSndFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以降"
                        strSQL += " AND format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') >= "
                        strSQL += "Format('" & cboSndFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case Else
                        ' Case Else: To holds a send time. Button_Click has already rejected a
                        ' From that sorts after To, and BETWEEN includes both end values.
                        strSQL += " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') BETWEEN "
                        strSQL += "Format('" & cboSndFrom.Text.Trim & "','yyyyMMdd hh:mm') AND "
                        strSQL += "Format('" & cboSndTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                End Select
            Else
                ' A From with an empty To, including the nine-space first item of the To list once
                ' trimmed, filters exactly like "のみ".
                strSQL += " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                strSQL += "Format('" & cboSndFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        Else
            ' Only a To send time reaches this branch, because Button_Click rejects a To keyword
            ' with an empty From.
            If Trim(cboSndTo.Text) <> "" Then
                strSQL += " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                strSQL += "Format('" & cboSndTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        End If
        If Trim(cboSyoriDate.Text) <> "" Then
            ' The delivery date is put into the SQL unquoted and compared as a number. The list
            ' items are eight-digit texts from LpblnSetcboNouhinDT.
            strSQL += " AND  ITTSSH.SSH_TNH_DT = " & Trim(cboSyoriDate.Text) & vbCrLf
        End If
        If Trim(cboSei.Text) <> "" Then
            ' The co-op text is split on ':' into code and name. Without a colon in the text,
            ' index 1 does not exist and the Split lookup raises an exception.
            strSQL += " AND  ITTSSH.SSH_HSI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(Trim(cboSei.Text.Split(":"c)(0))) & "'" & vbCrLf
            strSQL += " AND  ITTSSH.SSH_SEI_NM = '" & ITZ99Z.p_ITZ09A.ReSNGL(Trim(cboSei.Text.Split(":"c)(1))) & "'" & vbCrLf
        End If
        ' Deleted slips (SSH_DEL_F not 0) are excluded, and so is any header whose SSH_SHU_DT is
        ' zero or Null, since Null <> 0 is not true.
        strSQL += " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf
        strSQL += " AND   ITTSSH.SSH_SHU_DT <> 0 " & vbCrLf
        ' A row passes when SSM_SHO_CD is non-null; an empty string also passes because the second
        ' test is true. A Null code, including a header with no detail row, makes the whole test
        ' Null and drops the row.
        strSQL += " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL += " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf
        'ソート
        strSQL += " ORDER BY ITTSSH.SSH_SYA_CD "
        strSQL += "         ,ITTSSH.SSH_BST_CD"
        strSQL += "         ,ITTSSH.SSH_MSE_CD"
        strSQL += "         ,ITTSSH.SSH_SEI_CD"
        strSQL += "         ,ITTSSH.SSH_TRI_CD"
        strSQL += "         ,ITTSSH.SSH_NOU_DT"
        strSQL += "         ,ITTSSH.SSH_DEN_NO"
        strSQL += "         ,ITTSSH.SSH_REN_NO"
        strSQL += "         ,ITTSSM.SSM_GYO_NO"
        strSQL += "         ,ITTSSS.SSS_SEI_GYO"

        'データセットの設定（ITTSSHMS）
        dsTemp = Nothing
        ' The result is loaded under the table name "ITTSSHMS"; the export works from that table
        ' in dsTemp.
        ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSSHMS", strSQL)
    End Function

    ''' <summary>
    ''' Reads the ROUNDOPERATION option for strName and returns it minus one, as text. Examples: "3"
    ''' gives "2", and an empty, missing or non-numeric value gives 0, falls back to intDefault 1,
    ''' and returns "0".
    ''' </summary>
    Private Function LPgetOpeRound(ByVal strName As String, ByVal intDefault As Integer) As String
        Dim intOpe As Integer = 1

        ' Val reads only the leading number, so "2x" gives 2, and CInt then rounds any fraction,
        ' so "1.5" gives 2.
        intOpe = CInt(Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION")))
        If intOpe = 0 Then
            intOpe = intDefault
        End If

        ' The shift by one turns settings 1, 2 and 3 into the '0', '1' and '2' tested by the
        ' Switch expressions in LP_CreateDataSet.
        Return CStr(intOpe - 1)
    End Function


#Region "モジュール設定情報の取得"
    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：モジュール設定情報より、出力項目を取得
    ''戻り値：設定値（取得不可：空文字）
    ''機能説明 ：モジュール設定情報より出力項目を取得する
    ''備考　：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Private Function LPstrGetFuncInfo(ByVal strName As String, _
                                         ByVal strOptionName As String) As String

        Dim strRtn As String
        ' This is the CLSITC052 table loaded by GetConfFile in OnLoad; the lookup runs against
        ' whatever that table holds at the time.
        Dim dtCleared As DataTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITC052")
        Dim opeDataRow() As DataRow

        '画面オプションのデータを抽出する
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", MyBase.Name, strName, strOptionName, dtCleared, opeDataRow)
        ' No matching row gives an empty string, which LPgetOpeRound turns into its default.
        If opeDataRow.GetLength(0) = 0 Then
            strRtn = String.Empty
        Else
            ' When several rows match, only the first one's VALUE is used.
            strRtn = CStr(opeDataRow(0).Item("VALUE"))
        End If

        Return strRtn

    End Function

#End Region

#End Region

#Region "チェック処理"
    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：該当データ存在チェック処理
    ''戻り値：(データあり：TRUE、データなし：FALSE)
    ''機能説明 ：該当データの件数をチェックする
    ''備考　：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Private Function LP_DataCheckProc() As Boolean

        'SELECT文の設定
        Dim strSQL As String = "SELECT "
        ' Counts joined header and detail rows, not slips. The count is only tested against zero,
        ' to decide whether an export would produce anything.
        strSQL += " COUNT(*) " & vbCrLf
        ' Only ITTSSM is joined here. ITTSSS and ITTDSH supply columns in LP_CreateDataSet but
        ' take no part in any of its filters.
        strSQL += " FROM  ITTSSH LEFT JOIN ITTSSM ON " & vbCrLf
        strSQL += " (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD) " & vbCrLf '依頼主コード
        strSQL += " And (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD) " & vbCrLf   '取引先コード
        strSQL += " And (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD) " & vbCrLf    '部門コード
        strSQL += " And (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD) " & vbCrLf '生協コード
        strSQL += " And (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD) " & vbCrLf '見捨数コード
        strSQL += " And (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)" & vbCrLf '伝票番号
        strSQL += " And (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)" & vbCrLf       '連番号
        strSQL += " And (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT) " & vbCrLf '納品日付

        '条件
        strSQL += " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL += " And ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        'カレンダー追加
        If Trim(cboSndFrom.Text) <> "" Then
            If Trim(cboSndTo.Text) <> "" Then
                Select Case Trim(cboSndTo.Text)
                    Case "のみ"
                        strSQL += " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                        strSQL += "Format('" & cboSndFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以前"
                        strSQL += " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') <= "
                        strSQL += "Format('" & cboSndFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以降"
                        strSQL += " AND format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') >= "
                        strSQL += "Format('" & cboSndFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case Else
                        strSQL += " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') BETWEEN "
                        strSQL += "Format('" & cboSndFrom.Text.Trim & "','yyyyMMdd hh:mm') AND "
                        strSQL += "Format('" & cboSndTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                End Select
            Else
                strSQL += " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                strSQL += "Format('" & cboSndFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        Else
            If Trim(cboSndTo.Text) <> "" Then
                strSQL += " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                strSQL += "Format('" & cboSndTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        End If
        If Trim(cboSyoriDate.Text) <> "" Then
            strSQL += " AND  ITTSSH.SSH_TNH_DT = " & Trim(cboSyoriDate.Text) & vbCrLf
        End If
        If Trim(cboSei.Text) <> "" Then
            strSQL += " AND  ITTSSH.SSH_HSI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(Trim(cboSei.Text.Split(":"c)(0))) & "'" & vbCrLf
            strSQL += " AND  ITTSSH.SSH_SEI_NM = '" & ITZ99Z.p_ITZ09A.ReSNGL(Trim(cboSei.Text.Split(":"c)(1))) & "'" & vbCrLf
        End If
        strSQL += " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf
        ' The send time must be present here as well, matching the condition placed earlier in
        ' LP_CreateDataSet.
        strSQL += " AND   ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL += " AND   ITTSSH.SSH_SHU_DT <> 0 " & vbCrLf
        strSQL += " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL += " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf

        With ITZ99Z.p_ITZ09D
            ' Three outcomes give False. A reader that cannot open shows message 5. A read with no
            ' row shows message 5. A count of zero shows message 10. Anything else returns True.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read() = True Then
                    ' The first column is read as text through GetString and converted with CDbl
                    ' before it is compared with zero.
                    If CDbl(.GetString(.p_oleRdr, 0)) = 0 Then
                        '該当データなし
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        ' The reader is closed before each early return once it has been opened.
                        .p_oleRdr.Close()
                        Return False
                    End If
                Else
                    '該当データなし
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    .p_oleRdr.Close()
                    Return False
                End If
            Else
                '該当データなし
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                ' The reader did not open, so there is nothing to close on this path.
                Return False
            End If

            '該当データあり
            .p_oleRdr.Close()

        End With
        Return True
    End Function

    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：パスチェック処理
    ''戻り値：(正常：TRUE、エラー：FALSE)
    ''機能説明 ：パスチェック処理
    ''備考　：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Private Function LP_PathCheckProc() As Boolean
        Dim strFilePath As String = String.Empty
        Dim colMsg As New Collection
        'エラー表示の解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)

        ' This trimmed value is replaced further down, so the writer opens the untrimmed text that
        ' Button_Click also hands to ClsPRISATRO024.
        strFilePath = Trim(txtpath.Text)
        ' When TextInputCheck rejects the box, the open test is skipped and only the input message
        ' is set.
        If ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) = False Then
            txtpath.Tag = "保存パスを入力して下しい"
            colMsg.Add(txtpath)
        Else
            strFilePath = txtpath.Text

            Try
                ' Opening and closing a Shift_JIS writer shows the folder exists and can be
                ' written. Any exception, such as a missing folder or denied access, is reported
                ' as a path error. Append True creates the file or leaves an existing one as it
                ' is; ClsPRISATRO024 overwrites it only when the export runs.
                Call New System.IO.StreamWriter(strFilePath, True, System.Text.Encoding.GetEncoding("Shift_JIS")).Close()

            Catch ex As Exception
                ' Any exception from opening the writer, whatever the cause, lands here and is
                ' shown as this one path message.
                txtpath.Tag = "指定したパスは存在しまません。"
                colMsg.Add(txtpath)
            End Try
        End If

        'メッセージの設定
        ITZ99Z.p_ITZ09C.SetCtlError(colMsg)

        ' True only when no control was added to colMsg. SetCtlError has already been called with
        ' an empty collection in that case.
        If colMsg.Count = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "コンボボックス設定"
    Private Sub LpblnSetcboNouhinDT()
        Dim strSQL As String
        ' strSQL starts as Nothing; VB string concatenation treats it as empty, so the first +=
        ' gives just the SELECT text.
        strSQL += " SELECT DISTINCT FORMAT(ITTSSH.SSH_TNH_DT,'00000000')   " & vbCrLf
        strSQL += " FROM ITTSSH                                            " & vbCrLf

        ' No line break follows ON, but the next piece starts with spaces, so the SQL text stays
        ' well formed.
        strSQL += " LEFT JOIN ITTSSM ON"
        strSQL += "  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)               " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT)           " & vbCrLf

        'WHERE Condition
        strSQL += " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL += "  AND ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        ' The date must be both non-zero and non-null, so the list offers only real delivery
        ' dates.
        strSQL += "  AND ITTSSH.SSH_TNH_DT <> 0                            " & vbCrLf
        strSQL += "  AND ITTSSH.SSH_TNH_DT IS NOT NULL                     " & vbCrLf
        strSQL += "  AND ITTSSH.SSH_DEL_F = 0                              " & vbCrLf
        strSQL += "  AND ITTSSH.SSH_SHU_DT <> 0                            " & vbCrLf
        strSQL += "  AND ITTSSH.SSH_SHS_DT IS NOT NULL                     " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf

        ' Sorted newest first on the eight-digit text. The leading zeros keep text order in line
        ' with number order, for example "00000009" sorting before "00000010".
        strSQL += " ORDER BY FORMAT(ITTSSH.SSH_TNH_DT,'00000000') DESC"
        'データ設定

        Dim ArrList() As Object
        ' Reads column 0 of the result into ArrList; the items are the eight-digit texts that
        ' LP_CreateDataSet later puts into the SQL.
        ITZ99Z.p_ITZ09G.GetCboString(ArrList, 0, strSQL, True)
        ' The list is replaced only when the query returned items. Otherwise the items already in
        ' cboSyoriDate stay.
        If ArrList.GetLength(0) <> 0 Then
            cboSyoriDate.Items.Clear()
            ' A copy of the array is added, so ArrList is not held by the combo box.
            cboSyoriDate.Items.AddRange(ArrList.Clone())
        End If
    End Sub
    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：コンボボックス設定
    ''戻り値：なし
    ''機能説明 ：コンボボックス設定
    ''備考　：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Private Sub LPblnSetCboBox()

        ' The three lists are filled by separate queries, so their order here does not change
        ' their contents.
        Call LpblnSetcboSeikyo()

        Call LPblnSetcboSoshinDT()

        Call LpblnSetcboNouhinDT()

    End Sub
    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：会員生協コンボボックス設定
    ''戻り値：なし
    ''機能説明 ：会員生協コンボボックス設定
    ''備考　：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Private Sub LpblnSetcboSeikyo()
        Dim strSQL As String
        ' Distinct pairs of bill code and co-op name. The filters split the selected text on ':'
        ' back into these two values.
        strSQL += " SELECT DISTINCT ITTSSH.SSH_HSI_CD " & vbCrLf           '請求書コード
        strSQL += " ,ITTSSH.SSH_SEI_NM " & vbCrLf                          '生協名漢字
        strSQL += " FROM  ITTSSH " & vbCrLf

        strSQL += " LEFT JOIN ITTSSM ON"
        strSQL += "  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)               " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)           " & vbCrLf
        strSQL += "  AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT)           " & vbCrLf

        'WHERE Condition
        strSQL += " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL += "  AND ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL += "  AND ITTSSH.SSH_DEL_F = 0" & vbCrLf
        ' A null bill code is left out, so every item has a code to split off.
        strSQL += "  AND ITTSSH.SSH_HSI_CD IS NOT NULL" & vbCrLf
        strSQL += "  AND    ITTSSH.SSH_SHU_DT <> 0 " & vbCrLf
        strSQL += "  AND   ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL += "  AND (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf
        'データ設定

        Dim ArrList() As Object

        ' Column argument 1 here, unlike the single-column lists; the two selected columns make up
        ' each item.
        ITZ99Z.p_ITZ09G.GetCboString(ArrList, 1, strSQL, True)

        ' As with the delivery dates, an empty result leaves the existing items in cboSei.
        If ArrList.GetLength(0) <> 0 Then
            cboSei.Items.Clear()
            cboSei.Items.AddRange(ArrList.Clone())
        End If

    End Sub
    ''-----------------------------------------------------------------------------
    ''<hitotyepocopy>
    ''機能　：送信日時コンボボックス設定
    ''戻り値：なし
    ''機能説明 ：送信日時コンボボックス設定
    ''備考　：
    ''</hitotyepocopy>
    ''-----------------------------------------------------------------------------
    Private Sub LPblnSetcboSoshinDT()

        'SELECT文設定
        Dim strSQL As String
        ' Distinct send times in the same "yyyyMMdd hh:mm" pattern the filters use, so a chosen
        ' item matches Format of SSH_SHS_DT. The query has no ORDER BY.
        strSQL = " SELECT DISTINCT FORMAT(ITTSSH.SSH_SHS_DT, 'yyyyMMdd hh:mm') " & vbCrLf           'ｼｽﾃﾑ出荷日付
        strSQL += " FROM  ITTSSH " & vbCrLf

        'WHERE Condition
        strSQL += " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL += " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf   '取引先コード
        strSQL += " AND   ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL += " AND   ITTSSH.SSH_DEL_F = 0 " & vbCrLf
        strSQL += "AND    ITTSSH.SSH_SHU_DT <> 0 " & vbCrLf

        'データ設定
        Dim ArrList() As Object

        ITZ99Z.p_ITZ09G.GetCboString(ArrList, 0, strSQL, True)
        ' Unlike the other lists, the From list is cleared and refilled even when the query
        ' returns nothing.
        cboSndFrom.Items.Clear()
        cboSndFrom.Items.AddRange(ArrList.Clone())

        'SELECT文設定

        strSQL = " SELECT DISTINCT FORMAT(ITTSSH.SSH_SHS_DT, 'yyyyMMdd hh:mm') " & vbCrLf           'ｼｽﾃﾑ出荷日付
        strSQL += " FROM  ITTSSH " & vbCrLf

        'WHERE Condition
        strSQL += " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL += " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf   '取引先コード
        strSQL += " AND   ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL += " AND   ITTSSH.SSH_DEL_F = 0 " & vbCrLf
        strSQL += "AND    ITTSSH.SSH_SHU_DT <> 0 " & vbCrLf

        'データ設定
        ReDim ArrList(0)
        ReDim ArrList(1)
        ReDim ArrList(2)
        ' After these ReDim statements ArrList has four elements, indexes 0 to 3, which the fixed
        ' entries below fill.
        ReDim ArrList(3)
        ArrList(0) = New Object
        ArrList(1) = New Object
        ArrList(2) = New Object
        ArrList(3) = New Object
        ' Nine spaces trim to an empty string in every check, so choosing this entry means "no To
        ' value".
        ArrList(0) = "         "
        ' "のみ" gives =, "以前" gives <= and "以降" gives >= against the From send time in both query
        ' builders.
        ArrList(1) = "のみ"
        ArrList(2) = "以前"
        ArrList(3) = "以降"
        cboSndTo.Items.Clear()
        ' The To list starts with the four fixed entries; the send times, if any, follow them.
        cboSndTo.Items.AddRange(ArrList.Clone())
        ' ArrList is refilled from the query, here with False as the last argument, unlike the
        ' From list.
        ITZ99Z.p_ITZ09G.GetCboString(ArrList, 0, strSQL, False)
        ' The send times are appended only when the first element is set; otherwise To offers just
        ' the four fixed entries.
        If Not ArrList(0) = Nothing Then
            cboSndTo.Items.AddRange(ArrList.Clone())
        End If
    End Sub
#End Region

#Region "イベント処理"
    ''' <summary>
    ''' Opens the file dialog, starting in the WKPATH folder from the system settings or in c:\ when
    ''' that setting is missing. The chosen file name goes into txtpath.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkpath.Click

        Const conDir As String = "WKPATH"
        Dim strFileName As String

        Dim tmpStrData() As DataRow
        With ITZ99Z.p_ITZ09E

            ' When the lookup succeeds, the first matching row's VALUE is used as the folder.
            If .GetConfInfo(conDir, .p_dsSysConf.Tables(0), tmpStrData) Then
                strFileName = CStr(tmpStrData(0).Item("VALUE"))
            Else
                strFileName = "c:\"
            End If

        End With

        'デフォルトで表示されるディレクトリ（コード側で必要な場合）

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strFileName, "")
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 preselects the all-files filter rather than the *.txt one.
        ctlDlg.FilterIndex = 2

        '前回開いていたディレクトリを復元する

        ctlDlg.RestoreDirectory = True

        'ダイアログ・ボックスを表示する

        If ctlDlg.ShowDialog() = DialogResult.OK Then
            ' Only OK changes txtpath; cancelling leaves the path as it was.
            txtpath.Text = ctlDlg.FileName
        End If

    End Sub

    ''' <summary>
    ''' No event runs this: a click on lnkpath runs LinkLabel_Click only. It runs the same steps as
    ''' LinkLabel_Click; keep them identical when changing either.
    ''' </summary>
    Private Sub lnkpath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Const conDir As String = "WKPATH"
        Dim strFileName As String

        Dim tmpStrData() As DataRow
        With ITZ99Z.p_ITZ09E

            If .GetConfInfo(conDir, .p_dsSysConf.Tables(0), tmpStrData) Then
                strFileName = CStr(tmpStrData(0).Item("VALUE"))
            Else
                strFileName = "c:\"
            End If

        End With

        'デフォルトで表示されるディレクトリ（コード側で必要な場合）

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strFileName, "")
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' Same all-files preselection as in LinkLabel_Click.
        ctlDlg.FilterIndex = 2

        '前回開いていたディレクトリを復元する

        ctlDlg.RestoreDirectory = True

        'ダイアログ・ボックスを表示する

        If ctlDlg.ShowDialog() = DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If
    End Sub
#End Region


#Region "DELEGATEイベント定義"
    ''' <summary>
    ''' Shadows hides the base class member of the same name; this handler serves ctlToolBar_Exit,
    ''' the only toolbar left visible.
    ''' </summary>
    Protected Shadows Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Dim buttonClicked As Windows.Forms.ToolBarButton = e.Button
        ' The position of the clicked button in ctlToolBar_Exit.Buttons decides the action.
        Dim indexClicked As Integer = Me.ctlToolBar_Exit.Buttons.IndexOf(buttonClicked)
        Select Case indexClicked
            ' Only the first button acts; clicks on any other button do nothing.
            Case 0
                ' Closing runs OnClosed, which drops the CLSITC052 settings data and writes the
                ' end entry to the operation history.
                Me.Close()
        End Select
    End Sub
#End Region

End Class
