' The form lets the user choose a billing store, a closing date and a target period from combo
' boxes filled from ITTSKH rows for the current chain and vendor, then prints or previews report
' RPTOPF001. OnLoad applies the screen configuration and fills the combos. The toolbar handler
' runs LPblnDataCheck, which turns the selections into the strMseCd, strShimeDt, strKikanS and
' strKikanE fields and confirms that matching rows exist. It then passes those fields to
' ClsITOPF042 to build dsTemp against the configured schema. PrintReport and PreviewReport only
' render whatever dsTemp already holds.
Option Strict Off
Option Explicit On 

Imports ITZP.ClsITZ99Z
Imports ITOP.ClsITO99Z

Public Class ClsITOPF041

#Region " 宣言部 "
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z
    Private strReportPath As String
    ''' <summary>
    ''' Key used for both configuration lookups, the SCHEMA entry and the REPORT entry, and also
    ''' passed to PrepareReport as the report identifier.
    ''' </summary>
    Private strReportID As String = "RPTOPF001"
    ''' <summary>
    ''' c_strMyID and c_strMySubID are passed to GetConfFile on load and to DropConfData on close,
    ''' so the configuration loaded for this screen is the same one released when it closes.
    ''' </summary>
    Private Const c_strMyID As String = "ITOPF"
    Private Const c_strMySubID As String = "ITOPF04"
    ''' <summary>
    ''' When the part of the store combo text before the first colon equals this label, strMseCd is
    ''' cleared and no store filter is applied. LPblnSetcboDate writes it as the first combo entry.
    ''' </summary>
    Private Const c_strZenten As String = "全店"

    '印刷のためのデータセットを保有
    Private strSchemaPath As String                         'スキーマファイルの

    ''' <summary>
    ''' Replaced by the extraction result of ClsITOPF042 after a successful check. It starts as an
    ''' empty DataSet, so the Nothing test in PrintReport and PreviewReport passes even before any
    ''' extraction.
    ''' </summary>
    Public dsTemp As New DataSet
    Public tempDR As DataRow                                'Run Time 設定Util.TempDR
    Private strSQL As String                                '抽出用SQL文
    ''' <summary>
    ''' Filled by LPblnDataCheck. An empty string means the matching column is not filtered.
    ''' strKikanS and strKikanE become "0" when one side of the period text is blank.
    ''' </summary>
    Private strMseCd, strShimeDt, strKikanS, strKikanE As String
#End Region

#Region " コンストラクタ "
    ''' <summary>
    ''' ITO99Z is left unset by this constructor, but the combo filling and the count query both
    ''' read the database through ITO99Z.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
    End Sub

    ''' <summary>
    ''' Shares the caller's objects instead of creating new ones, so session values such as the
    ''' chain and vendor codes come from the caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub
#End Region

    '----------------------------------------------------------------------
    '機能：画面起動時の処理
    '引数：e:イベントパラメータ
    '機能説明：以下の処理を行う
    'Phase1:初期処理を行う
    '   1.1:基本構造の設定を行う
    '   1.2:コントロールの書式及び入力チェック制御情報を取得する
    '   1.3:ボタンイベントを制御する
    '戻り値：なし
    '----------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' All setup in this method, including filling the combos and writing the start log entry,
        ' happens only when GetConfFile returns True.
        Dim obj As ITZP.ClsITZ09E

        'Phase1:初期処理を行う
        '   1.1:基本構造の設定を行う
        MyBase.OnLoad(e)
        obj = ITZ99Z.p_ITZ09E
        '   1.2:コントロールの書式及び入力チェック制御情報を取得する
        If obj.GetConfFile(c_strMyID, c_strMySubID) = True Then
            ' Form and label properties are taken from the first table of the function
            ' configuration loaded just above.
            obj.SetFrmProp(Me.Name, Me, obj.p_dsFuncConf.Tables(0))
            obj.SetCtlProp(Me.Name, Me.lblShime, obj.p_dsFuncConf.Tables(0))
            obj.SetCtlProp(Me.Name, Me.lblMse, obj.p_dsFuncConf.Tables(0))
            obj.SetCtlProp(Me.Name, Me.lblKikan, obj.p_dsFuncConf.Tables(0))
            '       1.3:オブジェクト開放
            obj = Nothing

            '   1.3:ボタンイベントを制御する
            Me.tbbHome.Visible = False      'ホームボタンなしに
            ' With Home and Save hidden, the toolbar is left with the print and preview buttons
            ' handled below.
            Me.tbbSave.Visible = False      '保存ボタンなしに
            '2.画面の項目を初期化する
            LP_InitForm()
            '前画面キャプチャクリア
            Refresh()

            'オペレーション・ログの書き込み
            ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD,
            ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD,
            ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), _
            ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：画面項目の初期化を行うVoid
    '戻り値:なし
    '機能説明：	コンボボックス、数値コントロールを設定する
    '----------------------------------------------------------------------
    Private Sub LP_InitForm()
        '１．コンボボックスを設定する
        '営業日付
        LPblnSetcboDate()

    End Sub

    '----------------------------------------------------------------------
    '機能：画面のクロースれべトを行うVoid
    '引数：e:イベントパラメータ
    '戻り値:なし
    '機能説明：	各種の終了処理を行う
    '----------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Adds nothing to the base closing behaviour; cleanup and the end log entry are in
        ' OnClosed.
        MyBase.OnClosing(e)

    End Sub

    '----------------------------------------------------------------------
    '機能：画面のクロースれべトを行うVoid
    '引数：e:イベントパラメータ
    '戻り値:なし
    '機能説明：	各種の終了処理を行う
    '----------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '画面情報を破棄する
        ITZ99Z.p_ITZ09E.DropConfData(c_strMyID, c_strMySubID)

        'オペレーション・ログの書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, _
            ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, _
            ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), _
            ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    '----------------------------------------------------------------------
    ' 機能：ツールバーがクリックされた時の処理
    ' 引数：
    '⊂sender : ツールバーがクリックされた時に発生する System.Object
    '⊂e      : ボタンがクリックされた ToolBarButton
    ' 戻り値：なし
    '----------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        ' Declared as Object and cast back to ClsITZ014 on every use.
        Dim wobjReport As Object
        Dim strVALUE As String = ""
        ' One handler serves two toolbars, told apart by the sender control's name.
        Select Case CType(sender, Control).Name

            Case "ctlToolBar_Exit"
                '終了ボタンイベント
                Me.Close()

            Case "ctlToolBar"

                ' Button index 2 sends the report straight to the printer and index 3 opens a
                ' preview. Any other index does nothing here.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 2, 3
                        '１．入力チェック
                        If LPblnDataCheck() = False Then
                            Exit Sub
                        End If
                        'スキーマパス取得
                        strSchemaPath = String.Empty

                        ' Only the first returned row's VALUE is used. A DBNull value leaves
                        ' strSchemaPath empty, which leads to message 4 below.
                        Dim tmpDR As DataRow()

                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", _
                            ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR) = True Then
                            If Not IsDBNull(tmpDR(0).Item("VALUE")) Then
                                strVALUE = tmpDR(0).Item("VALUE")
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strVALUE)
                            End If
                        End If

                        '集計処理
                        Dim obj2 As New ClsITOPF042(ITZ99Z, ITO99Z)
                        ' A store was chosen, so totals are not added. With the all-stores choice,
                        ' TLaddFlg keeps whatever value ClsITOPF042 starts with.
                        If Me.strMseCd <> String.Empty Then
                            obj2.TLaddFlg = False
                        End If

                        'スキーマディレクトリ確認
                        If strSchemaPath = String.Empty Then
                            ' This check runs after ClsITOPF042 is created but before any
                            ' extraction, so a missing schema entry stops the process without
                            ' touching dsTemp.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            Exit Sub
                        End If


                        '抽出条件にて抽出結果作成
                        If obj2.LPblnCreateDS(obj2.LPstrMakeSQL(strMseCd, strShimeDt, strKikanS, strKikanE, ""), strSchemaPath) = False Then
                            Exit Sub
                        End If
                        dsTemp = obj2.dstemp
                        ' The form stays disabled while the report is prepared and shown, and is
                        ' re-enabled at the end of the handler.
                        Me.Enabled = False

                        'Report用のOCXをVersionに合わせて取得
                        strReportPath = String.Empty
                        Dim tmpDR1 As DataRow()
                        ' Same lookup pattern as the schema path, using the REPORT entry and
                        ' joined onto p_strReportPath.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR1) = True Then
                            If Not IsDBNull(tmpDR1(0).Item("VALUE")) Then
                                strVALUE = tmpDR1(0).Item("VALUE")
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strVALUE)
                            End If
                        End If

                        'レポートオブジェクト生成
                        If strReportPath = String.Empty Then
                            ' Message 5 is shown when no report path is configured, and no report
                            ' object is created.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                        Else
                            '印刷
                            wobjReport = New ITZP.ClsITZ014(ITZ99Z)
                            CType(wobjReport, ITZP.ClsITZ014).PrepareReport(strReportPath, strReportID, dsTemp)
                            ' The button index is checked again here to choose between a modal
                            ' preview and a direct print of the same prepared report.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                CType(wobjReport, ITZP.ClsITZ014).ShowDialog()
                            Else
                                CType(wobjReport, ITZP.ClsITZ014).PrintReport()
                            End If

                            'オブジェクト破棄
                            wobjReport = Nothing
                        End If
                End Select
        End Select

        '後処理
        Me.Enabled = True
    End Sub

    '----------------------------------------------------------------------
    ' 機能：レポートを印刷する
    ' 戻り値：True(成功)  False(失敗)
    '----------------------------------------------------------------------
    Public Overloads Function PrintReport() As Boolean

        Dim strVALUE As String = ""

        ' Nothing is extracted here; the report is rendered from the current dsTemp. If dsTemp is
        ' Nothing, control reaches End Function and the result is False, the Boolean default.
        If IsNothing(dsTemp) = False Then

            'Report用のOCXをVersionに合わせて取得
            strReportPath = String.Empty
            Dim tmpDR1 As DataRow()
            ' Looks up the report path the same way the toolbar handler does, so both routes use
            ' the same configured report file.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR1) = True Then
                If Not IsDBNull(tmpDR1(0).Item("VALUE")) Then
                    strVALUE = tmpDR1(0).Item("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strVALUE)
                End If
            End If

            'レポートオブジェクト生成
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                Return False
            Else
                '印刷
                Dim objOpen As New ITZP.ClsITZ014(ITZ99Z)

                objOpen.PrepareReport(strReportPath, strReportID, dsTemp)

                '印刷
                If objOpen.PrintReport() = False Then
                    Return False
                Else
                    Return True
                End If

            End If
        End If
    End Function

    '----------------------------------------------------------------------
    ' 機能：レポートをプレビュー表示する
    ' 戻り値：True(成功)  False(失敗)
    '----------------------------------------------------------------------
    Public Overloads Function PreviewReport() As Boolean
        Dim strVALUE As String = ""
        ' Apart from the ShowDialog call, this follows the same steps as PrintReport. It returns
        ' True once the dialog closes, whatever happened inside it.
        If IsNothing(dsTemp) = False Then

            'Report用のOCXをVersionに合わせて取得
            strReportPath = String.Empty
            Dim tmpDR1 As DataRow()
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR1) = True Then
                If Not IsDBNull(tmpDR1(0).Item("VALUE")) Then
                    strVALUE = tmpDR1(0).Item("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strVALUE)
                End If
            End If

            'レポートオブジェクト生成
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                Return False
            Else
                '印刷
                Dim objOpen As New ITZP.ClsITZ014(ITZ99Z)

                objOpen.PrepareReport(strReportPath, strReportID, dsTemp)

                'プレビュー
                objOpen.ShowDialog()
                Return True

            End If
        End If

    End Function

    '----------------------------------------------------------------------
    ' 機能：入力データチェック
    ' 戻り値：True(成功)  False(失敗)
    '----------------------------------------------------------------------
    Private Function LPblnDataCheck() As Boolean
        ' Validates the store selection, parses all three combos into fields, and counts matching
        ' ITTSKH rows. It returns True only when that count is non-zero.
        Dim wColError As Collection
        Dim strMseParam() As String
        Dim strkikanParam() As String

        '１．エラー情報回収用変数の初期化
        wColError = New Collection

        '２．エラー情報リリース
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboMse)


        '３．コントロール属性のチェック（ｺﾝﾄﾛｰﾙごとに）
        '請求店舗
        If Trim(Me.cboMse.Text) = String.Empty Then
            ' The error text is placed in Tag before the control is queued in wColError for
            ' SetCtlError.
            Me.cboMse.Tag = "請求店舗を指定して下さい"
            wColError.Add(Me.cboMse)
        End If

        '４．メモリ上のエラー情報リストをエラー情報格納部にセットする
        ITZ99Z.p_ITZ09C.SetCtlError(wColError)
        ' Any queued error returns False without parsing the combos or querying the database.
        Select Case wColError.Count
            Case 0

                'コンボ選択
                'sw_kaishi5
                strMseParam = Me.cboMse.Text.Split(":")
                If strMseParam(0) = c_strZenten Then
                    Me.strMseCd = String.Empty
                Else
                    Me.strMseCd = strMseParam(0)
                End If
                strMseParam = Nothing

                If Trim(Me.cboShime.Text) <> String.Empty Then
                    ' Removing the slashes turns an entry formatted as ####/##/## into a digit
                    ' string that Val converts to a number below.
                    Me.strShimeDt = Me.cboShime.Text.Replace("/", "")
                Else
                    Me.strShimeDt = String.Empty
                End If

                '対象期間
                If Trim(Me.cboKikan.Text) <> String.Empty Then
                    ' Entries are built as start～end. Text without "～" gives a single part and
                    ' clears both fields. A bare "～" gives two blank parts, so both fields become
                    ' "0" and the query filters on 0.
                    strkikanParam = Me.cboKikan.Text.Split("～")

                    If strkikanParam.Length <= 1 Then
                        Me.strKikanS = ""
                        Me.strKikanE = ""
                    Else

                        If Trim(strkikanParam(0).Replace("/", "")) = String.Empty Then
                            Me.strKikanS = "0"
                        Else
                            Me.strKikanS = Trim(strkikanParam(0).Replace("/", ""))
                        End If

                        If Trim(strkikanParam(1).Replace("/", "")) = String.Empty Then
                            Me.strKikanE = "0"
                        Else
                            Me.strKikanE = Trim(strkikanParam(1).Replace("/", ""))
                        End If

                    End If
                Else
                    Me.strKikanS = ""
                    Me.strKikanE = ""
                End If

                'データチェック
                Me.strSQL = " SELECT "
                Me.strSQL &= " COUNT(*) " & vbNewLine
                Me.strSQL &= " FROM  ITTSKH" & vbNewLine
                ' Single quotes in the session codes are doubled so each value stays inside its
                ' SQL string literal.
                Me.strSQL &= " WHERE ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
                Me.strSQL &= " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
                Me.strSQL &= " AND ITTSKH.SKH_DEL_F = 0" & vbNewLine

                '↓2004.10.29 修正
                Me.strSQL &= "  AND ITTSKH.SKH_SKS_DT IS NOT NULL " & vbNewLine
                '↑2004.10.29 修正

                If Me.strMseCd <> String.Empty Then
                    Me.strSQL &= " AND ITTSKH.SKH_MSE_CD = '" & Replace(strMseCd, "'", "''") & "'" & vbNewLine
                End If

                If Me.strShimeDt <> String.Empty Then
                    ' Val turns the digit string into a number, so the comparison is numeric. For
                    ' example, "00012345" is compared as 12345.
                    Me.strSQL &= " AND ITTSKH.SKH_SIME_DT=" & Val(strShimeDt) & vbNewLine
                End If

                If Me.strKikanS <> String.Empty Then
                    Me.strSQL &= " AND ITTSKH.SKH_KIKAN_ST =" & Val(strKikanS) & vbNewLine
                End If

                If Me.strKikanE <> String.Empty Then
                    Me.strSQL &= " AND ITTSKH.SKH_KIKAN_ED =" & Val(strKikanE) & vbNewLine
                End If

                'sw_owari5

                With CType(Me.ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D
                    '抽出SQL文の発行
                    If .OpenReader(.p_oleRdr, strSQL) = True Then
                        ' A count query normally returns a single row. If no row can be read,
                        ' message 5 is shown.
                        If .p_oleRdr.Read = True Then
                            '対象データが存在する場合
                            If .GetString(.p_oleRdr, 0) = 0 Then
                                ' A zero count shows message 10, closes the reader and rejects the
                                ' print request.
                                ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                                .p_oleRdr.Close()
                                Return False
                            End If
                        Else
                            '該当データなしの場合
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                            .p_oleRdr.Close()
                            Return False

                        End If
                    Else
                        '該当データなしの場合
                        ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                        ' The reader is not closed on this path, because OpenReader returned
                        ' False.
                        Return False

                    End If
                    ' The reader is closed only after a successful non-zero count, just before
                    ' returning True.
                    .p_oleRdr.Close()
                End With
                Return True

            Case Else

                Return False

        End Select

    End Function

    '----------------------------------------------------------------------
    '機能：発行済の仕入データコンボーボックスの設定
    '戻り値：なし
    '機能説明：対象コントロールにデータコンボーボックスを設定する
    '----------------------------------------------------------------------
    Private Sub LPblnSetcboDate()
        ' Three queries run in a chain. Each later combo is filled only when the previous query
        ' returned rows, and all three queries reuse the single arrData array.
        Dim wstrSQL As String
        Dim arrData() As Object

        '請求店舗
        wstrSQL = " SELECT DISTINCT ITTSKH.SKH_MSE_CD ,ITTSKH.SKH_MSE_NM" & vbNewLine
        wstrSQL &= " FROM ITTSKH " & vbNewLine
        wstrSQL &= " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        wstrSQL &= "  AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

        '↓2004.10.29 修正
        wstrSQL &= "  AND ITTSKH.SKH_SKS_DT IS NOT NULL " & vbNewLine
        '↑2004.10.29 修正

        wstrSQL &= "  AND ITTSKH.SKH_DEL_F = 0" & vbNewLine
        ' Stores are listed in descending code order before the first entry is replaced below.
        wstrSQL &= "ORDER BY ITTSKH.SKH_MSE_CD DESC"

        ' The second argument is 1 for this store query and 0 for the two date queries.
        CType(Me.ITO99Z, ITZP.ClsITZ99Z).p_ITZ09G.GetCboString(arrData, 1, wstrSQL, True)
        ' An empty result leaves all three combos untouched, including any existing items.
        If arrData.GetLength(0) <> 0 Then
            Me.cboMse.Items.Clear()
            ' Element 0 is overwritten, not inserted, and then selected as the default, so the
            ' all-stores choice is preselected.
            arrData(0) = c_strZenten & ":"
            ' Clone gives the combo its own array, because arrData is passed again to the
            ' following GetCboString calls.
            Me.cboMse.Items.AddRange(arrData.Clone())
            Me.cboMse.SelectedIndex = 0

            '締年月日
            wstrSQL = " SELECT DISTINCT format(ITTSKH.SKH_SIME_DT,'####/##/##') " & vbNewLine
            wstrSQL &= " FROM ITTSKH " & vbNewLine
            wstrSQL &= " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
            wstrSQL &= "  AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

            '↓2004.10.29 修正
            wstrSQL &= "  AND ITTSKH.SKH_SKS_DT IS NOT NULL " & vbNewLine
            '↑2004.10.29 修正

            wstrSQL &= "  AND ITTSKH.SKH_DEL_F = 0" & vbNewLine
            CType(Me.ITO99Z, ITZP.ClsITZ99Z).p_ITZ09G.GetCboString(arrData, 0, wstrSQL, True)
            ' cboShime and cboKikan get no SelectedIndex, so their text starts blank and the
            ' closing date and period are not filtered unless the user picks an entry.
            If arrData.GetLength(0) <> 0 Then
                Me.cboShime.Items.Clear()

                'sw_kaishi4
                Me.cboShime.Items.AddRange(arrData.Clone())
                'sw_owari4
                '対象期間
                wstrSQL = " SELECT DISTINCT (format(ITTSKH.SKH_KIKAN_ST,'####/##/##') & '～' & format(ITTSKH.SKH_KIKAN_ED,'####/##/##')) " & vbNewLine
                wstrSQL &= " FROM ITTSKH " & vbNewLine
                wstrSQL &= " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
                wstrSQL &= "  AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

                '↓2004.10.29 修正
                wstrSQL &= "  AND ITTSKH.SKH_SKS_DT IS NOT NULL " & vbNewLine
                '↑2004.10.29 修正

                wstrSQL &= "  AND ITTSKH.SKH_DEL_F = 0" & vbNewLine
                ' Each period entry is the database-formatted start and end joined by "～", the
                ' separator LPblnDataCheck splits on.
                CType(Me.ITO99Z, ITZP.ClsITZ99Z).p_ITZ09G.GetCboString(arrData, 0, wstrSQL, True)
                ' If no periods are found, cboKikan keeps its previous items while the two combos
                ' above have already been refreshed.
                If arrData.GetLength(0) <> 0 Then
                    Me.cboKikan.Items.Clear()
                    Me.cboKikan.Items.AddRange(arrData.Clone())
                End If
            End If

        End If

    End Sub
End Class
