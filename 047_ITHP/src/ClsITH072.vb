Imports System.ComponentModel
Imports System.Text
Imports System.IO
Imports ITYP
Imports ITZP


Public Class ClsITH072
    Inherits ClsITZ013


    ''' <summary>
    ''' Every query, message, settings lookup and history entry in this form goes through members of
    ''' this object, and its p_strChainCD and p_strVenderCD filter the header queries.
    ''' </summary>
    Public ITZ99Z As ClsITZ99Z
    Public ITH099 As ClsITH099   'ﾒｲﾝｸﾗｽ
    ''' <summary>
    ''' One entry per record ID, filled by LP_GetConfigInfo. strUsage, strMultiRec and strMixedRec
    ''' keep the text from the settings and are compared with "YES" and "NO". strIdent and intRecLen
    ''' are only checked in this form to be set when the record is used.
    ''' </summary>
    Private Structure structRec '設定ファイル用構造体ＩＴＨ０２０－１１用
        Dim strRecID As String
        Dim strIdent As String
        Dim strUsage As String
        Dim strMultiRec As String
        Dim strMixedRec As String
        Dim intRecLen As Integer
    End Structure
    ''' <summary>
    ''' dsTemp holds the header-detail rows loaded by LP_CreateDataSet, and CreateSndFile reads them
    ''' as table 0.
    ''' </summary>
    Private dsTemp, dsTemp2 As DataSet

    ''' <summary>
    ''' The raw combo text, kept by LP_DataCheckProc for its count query.
    ''' </summary>
    Private datSyori As String
    Private datEnd As Date
    ''' <summary>
    ''' One converter per record type. LP_GetConfigInfo builds them and sets them back to Nothing on
    ''' any failure. CreateSndFile calls ConvData on a converter only when its record is in use, and
    ''' GetRecordInf is only ever called for converters of used records.
    ''' </summary>
    Private objConfFH As ClsITZ09H
    Private objConfDH As ClsITZ09H
    Private objConfHO As ClsITZ09H
    Private objConfDM As ClsITZ09H
    Private objConfMO As ClsITZ09H
    Private objConfDT As ClsITZ09H
    Private objConfFT As ClsITZ09H
    Private strFileName As String    '出力ファイル名（ﾌﾙパス）
    ''' <summary>
    ''' intBaseLen is the length that every output line is padded to and the limit LP_WriteRecords
    ''' packs against; LP_GetConfigInfo fails if it, intIdtPos or intIdtLen is still zero.
    ''' </summary>
    Private intBaseLen As Integer    '基本レコード長
    Private intIdtLen As Integer     '識別子の項目長
    Private intIdtPos As Integer     '識別子の位置
    ''' <summary>
    ''' Chooses objSwriter.NewLine in CreateSndFile; any value other than CRLF, CR, LF or TAB gives
    ''' an empty NewLine, so written lines follow each other with no separator.
    ''' </summary>
    Private strIdtLine As String     '改行（CRLF,CR,LF,TAB）

    ''' <summary>
    ''' Per-slip line count plus quantity and amount totals, loaded by LP_CreateDataSet2 and passed
    ''' to the DH and DM converters. The HB_ fields come from the DNM_TEI_ sums, and the HA_ fields
    ''' come from DNM_HTN_SU, DNM_SU, DNM_GEN_GAK and DNM_BAI_GAK.
    ''' </summary>
    Private GCNT As Integer
    Private HB_CASE_SURYO As Integer
    Private HB_BARA_SURYO As Double
    Private HB_GENKA_GAKU As Long
    Private HB_BAIKA_GAKU As Long
    Private HA_CASE_SURYO As Integer
    Private HA_BARA_SURYO As Double
    Private HA_GENKA_GAKU As Long
    Private HA_BAIKA_GAKU As Long
    ''' <summary>
    ''' Opened in Button_Click and closed in CreateSndFile, or by Button_Click when the export stops.
    ''' </summary>
    Private objSwriter As StreamWriter

    ''' <summary>
    ''' Record settings from LP_GetConfigInfo, keyed by the KEY2 record ID. A lookup of a missing
    ''' key gives Nothing, which converts to an empty structRec whose strUsage is not "YES", so that
    ''' record type is treated as unused.
    ''' </summary>
    Private aryCol As SortedList

    ''' <summary>
    ''' Leaves ITZ99Z unset, but OnLoad reads ITZ99Z at once, so a form built this way needs ITZ99Z
    ''' assigned before it is shown.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    ''' <summary>
    ''' Every other member reads ITZ99Z, so this constructor is the one that prepares the form for
    ''' OnLoad.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITH099 As ITHP.ClsITH099)
        MyBase.New()

        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITH099 = paraITH099
    End Sub

#Region " フォーム・イベント制御 "

    '==============================================================================
    '   機  能： ロード制御 
    '   引  数： sender      ：コントロール・クラスを指定
    '            e           ：イベントを指定
    '   機能説明：フォーム・ロード時、ボタンテキストを設定。
    '
    '==============================================================================
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Loads this form's settings, applies them to the form, hides the toolbar, fills the date
        ' combo and logs the start entry. When GetConfFile returns False none of this runs, and
        ' the combo stays empty.
        If Me.ITZ99Z.p_ITZ09E.GetConfFile("ITHP", "ClsITH072", "ClsITH072") = True Then
            'フォームプロパティの設定
            ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ClsITH072"))
            '初期データ取得処理
            LP_SetDisplayStatus()
            '納品日コンボボックス設定
            LPblnSetcboDate()
            ' 範囲クリア
            Me.Refresh()
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")
        End If
    End Sub

    '==============================================================================
    '   機  能： ツールバー制御 
    '   引  数： sender      ：コントロール・クラスを指定
    '            e           ：イベントを指定
    '   機能説明：押されたボタンによって、動作が異なる。
    '       条件： ボタンの種類指定
    '
    '==============================================================================
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        ' Only the first button of ctlToolBar_Exit does anything: it closes the form, which leads
        ' on to OnClosed. Clicks on any other button match no Case.
        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)
            Case 0
                'クローズ処理
                Me.Close()
        End Select
    End Sub

    '==============================================================================
    '   機  能： フォームクローズ時、条件の制御 
    '   引  数：e            ：イベントを指定
    '   機能説明：クローズ時の条件を指定する
    '==============================================================================
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    '==============================================================================
    '   機  能： クローズ制御 
    '   引  数：e            ：イベントを指定
    '   機能説明：
    '==============================================================================
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Releases the settings that OnLoad loaded with the same three arguments, then writes the
        ' end entry that pairs with the start entry from OnLoad.
        ITZ99Z.p_ITZ09E.DropConfData("ITHP", "ClsITH072", "ClsITH072")
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")

    End Sub

#End Region

#Region " 画面情報取得処理　"
    '==============================================================================
    '   機  能： 初期データ取得処理
    '   引  数：なし
    '   機能説明：真偽積画面の初期状態を設定する。
    '   処理（コメント）：
    '       １）ツールバーを無効状態に設定する
    '==============================================================================
    Private Sub LP_SetDisplayStatus()
        'ツールバーを表示しない
        Me.ctlToolBar.Visible = False

    End Sub
#End Region

    ''' <summary>
    ''' Fills cboSyoriDate with the distinct header dates for the chain and vendor, newest first,
    ''' leaving out zero, null and deleted rows. FORMAT with the mask '0000/00/00' turns the numeric
    ''' date column into slash-separated text. LP_DataCheckProc compares that same text, so the
    ''' combo items and the later query filter share one form.
    ''' </summary>
    Private Sub LPblnSetcboDate()
        '納品データを読み込む	
        Dim strSql As String
        strSql = ""
        strSql = strSql & " SELECT DISTINCT format(ITTDNH.DNH_TNH_DT,'0000/00/00') " & vbCrLf
        strSql = strSql & " FROM ITTDNH " & vbCrLf
        ' Single quotes in embedded text are doubled so that the SQL literal stays intact; every
        ' query in this form that embeds text does the same.
        strSql = strSql & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & "  AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & "  AND ITTDNH.DNH_TNH_DT <> 0 "
        strSql = strSql & "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        strSql = strSql & "  AND ITTDNH.DNH_DEL_F = 0" & vbCrLf '削除フラグ
        strSql = strSql & " ORDER BY format(ITTDNH.DNH_TNH_DT,'0000/00/00') DESC"
        '表示用データの取得
        Dim aryZyoutai() As Object
        ' GetCboString fills aryZyoutai from column 0 of the query; when it comes back empty, the
        ' combo keeps whatever items it already had.
        ITZ99Z.p_ITZ09G.GetCboString(aryZyoutai, 0, strSql, True)
        If aryZyoutai.GetLength(0) <> 0 Then
            Me.cboSyoriDate.Items.Clear()
            Me.cboSyoriDate.Items.AddRange(aryZyoutai.Clone())
        End If

    End Sub

    ''' <summary>
    ''' Runs the whole export for the chosen date. Errors from both input controls are gathered
    ''' first and passed together to SetCtlError, with each control's Tag holding its message. The
    ''' writer is opened during that check, so every later exit closes it: the error branch does so
    ''' directly, and the remaining paths do so through the Finally.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        'エラーコレクションを初期化する
        Dim objErrCol As New Collection
        'エラー解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)

        '入力チェック開始
        If Trim(cboSyoriDate.Text) = String.Empty Then
            '未入力の場合
            cboSyoriDate.Tag = "作成対象日を選択してください"
            '未入力エラーコレクションに追加する
            objErrCol.Add(cboSyoriDate)
        End If

        ' The writer is only opened once TextInputCheck passes for the path. A blank date does not
        ' stop the writer opening, and the error branch below then closes it.
        If Not ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) Then
            txtpath.Tag = "保存パスを入力して下さい"
            objErrCol.Add(txtpath)
        Else
            strFileName = txtpath.Text
            Try
                ' Opening the writer doubles as the path check: any failure here, such as a
                ' missing folder, becomes the path error. False overwrites an existing file
                ' instead of appending. The writer stays open until the export below ends.
                objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Catch
                txtpath.Tag = "指定したパスは存在しません。"
                objErrCol.Add(txtpath)
            End Try
        End If

        '２）エラー解除～エラーセット処理
        If objErrCol.Count > 0 Then
            ' SetCtlError receives every failed control; each one's Tag was set to its message
            ' just above.
            ITZ99Z.p_ITZ09C.SetCtlError(objErrCol)
            ' Exit Sub is reached before the Try, so the Finally below never runs on this path and
            ' the writer has to be closed here.
            If Not objSwriter Is Nothing Then objSwriter.Close()
            '　　　　エラーとなったらから処理を抜ける
            Exit Sub
        End If

        ' Everything after the writer is open sits inside this Try, so the Finally closes the file
        ' whether the data check, the settings or the export succeed, fail or throw.
        Try
            ' When LP_DataCheckProc returns False (no rows, or a query failure, each already
            ' reported), nothing is written. The writer's open has still created or emptied the
            ' file.
            If LP_DataCheckProc() = True Then
                ' カーソルをビジー状態にする
                Me.Cursor = Cursors.WaitCursor

                ' Reloads dsTemp for the date in the combo. The file is then built only if
                ' LP_GetConfigInfo accepts the layout settings.
                LP_CreateDataSet()
                dsTemp = dsTemp
                ' A False from LP_GetConfigInfo has already shown its own message, except when
                ' KEY3 is null, so this branch only skips the export.
                If Not LP_GetConfigInfo() Then
                Else
                    If Not CreateSndFile() Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                    Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                    End If
                End If
                ' Releases the IJYFMT settings loaded by LP_GetConfigInfo, whether or not the
                ' layout was accepted.
                ITZ99Z.p_ITZ09E.DropConfData("", "", "IJYFMT")
                Me.Cursor = Cursors.Default    ' カーソルをビジー状態から元に戻す
            End If
        Finally
            ' CreateSndFile also closes the writer on success, and closing a StreamWriter again
            ' has no effect, so this close matters for the paths where CreateSndFile never ran or
            ' threw.
            objSwriter.Close()
        End Try
    End Sub
#Region "データチェック＆データワークテーブル格納処理"
    ''' <summary>
    ''' Checks that the chosen date has at least one header row, joined to its details, for the
    ''' chain and vendor. Returns True only for a non-zero count. A zero count shows message 10; a
    ''' failed open or a reader with no row shows message 5.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean

        ' The raw combo text is used as it stands, so it must already match what the SQL FORMAT
        ' mask produces. LP_CreateDataSet instead parses it with CDate and reformats it.
        datSyori = cboSyoriDate.Text

        '=========================================================================
        'データ存在チェック
        Const cintDatakosuPos As Short = 0
        Dim strSql As String
        strSql = "SELECT "
        strSql = strSql & " COUNT(*) " & vbCrLf
        ' Because of the LEFT JOIN, a header with no details still counts as one row, so a date
        ' that has only header rows passes the check.
        strSql = strSql & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf
        strSql = strSql & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf
        strSql = strSql & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSql = strSql & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSql = strSql & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        strSql = strSql & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & Replace(datSyori, "'", "''") & "'"
        strSql = strSql & " AND ITTDNH.DNH_DEL_F = 0" & vbCrLf '削除フラグ

        With ITZ99Z.p_ITZ09D
            ' p_oleRdr is a reader shared through p_ITZ09D, so every path that opened it closes it
            ' before leaving.
            If .OpenReader(.p_oleRdr, strSql) = True Then
                If .p_oleRdr.Read = True Then
                    If CDbl(.GetString(.p_oleRdr, cintDatakosuPos)) = 0 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        .p_oleRdr.Close()
                        LP_DataCheckProc = False
                        Exit Function
                    Else
                        '正常
                    End If
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    .p_oleRdr.Close()
                    LP_DataCheckProc = False
                    Exit Function
                End If
            Else
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                LP_DataCheckProc = False
                Exit Function
            End If

            .p_oleRdr.Close()
        End With

        LP_DataCheckProc = True
    End Function
#End Region
#Region "１レコードを読み出し伝票作成処理"

    ''' <summary>
    ''' Loads every header row for the chosen date, chain and vendor, left-joined to its detail
    ''' rows, into dsTemp as ITTDNHM; a header with no details gives one row whose DNM_ columns are
    ''' null. The ORDER BY keys are the six fields CreateSndFile compares to spot a new slip, plus
    ''' the detail line number. That keeps each slip's rows together and in line order, so the two
    ''' lists have to change together.
    ''' </summary>
    Private Function LP_CreateDataSet() As Boolean
        Dim strSql As String
        Dim dtmSyori As Date

        dsTemp = Nothing
        dsTemp = New DataSet()
        ' CDate throws if the combo holds text that is not a date. Reformatting as four-digit year
        ' and two-digit month and day with slashes matches the output of the FORMAT mask.
        dtmSyori = CDate(cboSyoriDate.Text)
        strSql = "SELECT "
        strSql = strSql & " ITTDNH.DNH_SYA_CD AS DNH_SYA_CD, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_BST_CD AS DNH_BST_CD, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_GRP_CD AS DNH_GRP_CD, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_MSE_CD AS DNH_MSE_CD, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_TRI_CD AS DNH_TRI_CD, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_NOU_DT AS DNH_NOU_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_DEN_NO AS DNH_DEN_NO, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_DEN_EDA AS DNH_DEN_EDA, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_CMH_NO AS DNH_CMH_NO, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_DAT_KBN AS DNH_DAT_KBN, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_SYA_NM AS DNH_SYA_NM, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_GRP_NM AS DNH_GRP_NM, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_MSE_NM AS DNH_MSE_NM, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_BUN_CD AS DNH_BUN_CD, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_DEN_KBN AS DNH_DEN_KBN, " & vbCrLf
        ' The three name parts are joined once and returned under all three aliases, so
        ' DNH_TRI_NM1, DNH_TRI_NM2 and DNH_TRI_NM3 all carry the same full text to the converters.
        strSql = strSql & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSql = strSql & " AS DNH_TRI_NM1, " & vbCrLf
        strSql = strSql & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSql = strSql & " AS DNH_TRI_NM2, " & vbCrLf
        strSql = strSql & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSql = strSql & " AS DNH_TRI_NM3, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_HAT_DT AS DNH_HAT_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_BIN AS DNH_BIN, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_URI_KBN AS DNH_URI_KBN, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_BIKO AS DNH_BIKO, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_FIL_CHR1 AS DNH_FIL_CHR1, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_FIL_CHR2 AS DNH_FIL_CHR2, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_FIL_CHR3 AS DNH_FIL_CHR3, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_FIL_CHR4 AS DNH_FIL_CHR4, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_FIL_CHR5 AS DNH_FIL_CHR5, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_FIL_NUM1 AS DNH_FIL_NUM1, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_FIL_NUM2 AS DNH_FIL_NUM2, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_FIL_NUM3 AS DNH_FIL_NUM3, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_FIL_NUM4 AS DNH_FIL_NUM4, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_FIL_NUM5 AS DNH_FIL_NUM5, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_TNH_DT AS DNH_TNH_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_RCV_DT AS DNH_RCV_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_TEL_DT AS DNH_TEL_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_JTS_DT AS DNH_JTS_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_PCK_DT AS DNH_PCK_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_DHK_DT AS DNH_DHK_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_SHK_DT AS DNH_SHK_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_SHH_DT AS DNH_SHH_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_SHS_DT AS DNH_SHS_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_SES_DT AS DNH_SES_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_SEL_DT AS DNH_SEL_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_SED_DT AS DNH_SED_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_SEI_ID AS DNH_SEI_ID, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_ADD_KBN AS DNH_ADD_KBN, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_ADD_DT AS DNH_ADD_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_UPD_KBN AS DNH_UPD_KBN, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_UPD_DT AS DNH_UPD_DT, " & vbCrLf
        strSql = strSql & " ITTDNH.DNH_DEL_F AS DNH_DEL_F, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_SYA_CD AS DNM_SYA_CD, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_BST_CD AS DNM_BST_CD, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_GRP_CD AS DNM_GRP_CD, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_MSE_CD AS DNM_MSE_CD, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_TRI_CD AS DNM_TRI_CD, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_NOU_DT AS DNM_NOU_DT, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_DEN_NO AS DNM_DEN_NO, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_DEN_EDA AS DNM_DEN_EDA, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_GYO_NO AS DNM_GYO_NO, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_CMH_NO AS DNM_CMH_NO, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_DAT_KBN AS DNM_DAT_KBN, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_JAN_CD AS DNM_JAN_CD, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_SHO_CD AS DNM_SHO_CD, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_HSH_CD AS DNM_HSH_CD, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_SHO_NM AS DNM_SHO_NM, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_SHO_KKK AS DNM_SHO_KKK, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_SHO_IRO AS DNM_SHO_IRO, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_SHO_SIZ AS DNM_SHO_SIZ, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_IRISU AS DNM_IRISU, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_HTN_SU AS DNM_HTN_SU, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_TANI AS DNM_TANI, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_SU AS DNM_SU, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_GEN_TAN AS DNM_GEN_TAN, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_BAI_TAN AS DNM_BAI_TAN, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_GEN_GAK AS DNM_GEN_GAK, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_BAI_GAK AS DNM_BAI_GAK," & vbCrLf
        strSql = strSql & " ITTDNM.DNM_OPT_TAN AS DNM_OPT_TAN," & vbCrLf
        strSql = strSql & " ITTDNM.DNM_TEI_OPT AS DNM_TEI_OPT," & vbCrLf
        strSql = strSql & " ITTDNM.DNM_TEI_SU AS DNM_TEI_SU, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_TEI_HTN AS DNM_TEI_HTN, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_TEI_GEN AS DNM_TEI_GEN, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_TEI_BAI AS DNM_TEI_BAI, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_TEI_GNK AS DNM_TEI_GNK, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_TEI_BIK AS DNM_TEI_BIK, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_KPN_RYU AS DNM_KPN_RYU, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_FIL_CHR1 AS DNM_FIL_CHR1, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_FIL_CHR2 AS DNM_FIL_CHR2, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_FIL_CHR3 AS DNM_FIL_CHR3, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_FIL_CHR4 AS DNM_FIL_CHR4, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_FIL_CHR5 AS DNM_FIL_CHR5, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_FIL_NUM1 AS DNM_FIL_NUM1, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_FIL_NUM2 AS DNM_FIL_NUM2, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_FIL_NUM3 AS DNM_FIL_NUM3, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_FIL_NUM4 AS DNM_FIL_NUM4, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_FIL_NUM5 AS DNM_FIL_NUM5, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_JTS_DT AS DNM_JTS_DT, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_ADD_KBN AS DNM_ADD_KBN, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_ADD_DT AS DNM_ADD_DT, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_UPD_KBN AS DNM_UPD_KBN, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_UPD_DT AS DNM_UPD_DT, " & vbCrLf
        strSql = strSql & " ITTDNM.DNM_DEL_F AS DNM_DEL_F " & vbCrLf
        strSql = strSql & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf
        strSql = strSql & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf
        strSql = strSql & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSql = strSql & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSql = strSql & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        strSql = strSql & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & Format(dtmSyori, "yyyy/MM/dd") & "'"
        strSql = strSql & " AND ITTDNH.DNH_DEL_F = 0" & vbCrLf
        strSql = strSql & " order by ITTDNH.DNH_BST_CD,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD, "
        strSql = strSql & " ITTDNH.DNH_NOU_DT,ITTDNH.DNH_DEN_NO,ITTDNH.DNH_DEN_EDA,ITTDNM.DNM_GYO_NO " & vbCrLf
        strSql = strSql & ""
        ' CreateSndFile reads dsTemp.Tables(0), so OpenDataSet must leave a filled DataSet in
        ' dsTemp.
        dsTemp = Nothing

        '実行 
        ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTDNHM", strSql)
    End Function
#End Region

#Region "ヘッダーをセット"

    '並び順としては最後列にセットする
    Private Function LP_CreateDataSet2(ByVal ixRow As DataRow) As Boolean
        ' Reads the line count and the quantity and amount totals of the slip in ixRow into GCNT
        ' and the HB_/HA_ fields, for the DH and DM layouts. When the slip has no detail rows, no
        ' row is read, the fields stay zero and the result is False.
        Dim strSql As String
        Dim dtmSyori As Date

        ' All nine totals are reset first, so when the query returns no row the converters receive
        ' zeros instead of the previous slip's totals.
        GCNT = 0
        HB_CASE_SURYO = 0
        HB_BARA_SURYO = 0
        HB_GENKA_GAKU = 0
        HB_BAIKA_GAKU = 0
        HA_CASE_SURYO = 0
        HA_BARA_SURYO = 0
        HA_GENKA_GAKU = 0
        HA_BAIKA_GAKU = 0

        dtmSyori = CDate(cboSyoriDate.Text)


        'レコード作成処理開始
        strSql = "SELECT COUNT(*) AS H_GCNT," & vbCrLf
        ' The column order fixes the reader indexes below: index 0 is the line count, 1 to 4 are
        ' the DNM_TEI_ sums that go into the HB_ fields, and 5 to 8 are the other quantity and
        ' amount sums that go into the HA_ fields.
        strSql = strSql & "SUM(ITTDNM.DNM_TEI_HTN) AS H_CAS_SU," & vbCrLf
        strSql = strSql & "SUM(ITTDNM.DNM_TEI_SU) AS H_BAR_SU," & vbCrLf
        strSql = strSql & "SUM(ITTDNM.DNM_TEI_GNK) AS H_TEI_GEN," & vbCrLf
        strSql = strSql & "SUM(ITTDNM.DNM_TEI_BIK) AS H_TEI_BAI," & vbCrLf
        strSql = strSql & "SUM(ITTDNM.DNM_HTN_SU) AS CASE_SU," & vbCrLf
        strSql = strSql & "SUM(ITTDNM.DNM_SU) AS BAR_SU," & vbCrLf
        strSql = strSql & "SUM(ITTDNM.DNM_GEN_GAK) AS H_GEN_GAK," & vbCrLf
        strSql = strSql & "SUM(ITTDNM.DNM_BAI_GAK) AS H_BAI_GAK " & vbCrLf
        strSql = strSql & " FROM  ITTDNM " & vbCrLf
        ' Every GROUP BY key is also fixed by the WHERE clause, so the query returns at most one
        ' row: the slip described by ixRow.
        strSql = strSql & " WHERE ITTDNM.DNM_SYA_CD = '" & Replace(ixRow("DNH_SYA_CD").ToString(), "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTDNM.DNM_BST_CD = '" & Replace(ixRow("DNH_BST_CD").ToString(), "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTDNM.DNM_GRP_CD = '" & Replace(ixRow("DNH_GRP_CD").ToString(), "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTDNM.DNM_MSE_CD = '" & Replace(ixRow("DNH_MSE_CD").ToString(), "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTDNM.DNM_TRI_CD = '" & Replace(ixRow("DNH_TRI_CD").ToString(), "'", "''") & "'" & vbCrLf
        ' The date and the branch number are embedded without quotes, so they are compared as
        ' numbers.
        strSql = strSql & " And ITTDNM.DNM_NOU_DT = " & ixRow("DNH_NOU_DT") & vbCrLf
        strSql = strSql & " And ITTDNM.DNM_DEN_NO = '" & Replace(ixRow("DNH_DEN_NO").ToString(), "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTDNM.DNM_DEN_EDA = " & ixRow("DNH_DEN_EDA") & vbCrLf
        strSql = strSql & " GROUP BY ITTDNM.DNM_SYA_CD,ITTDNM.DNM_BST_CD,ITTDNM.DNM_GRP_CD,ITTDNM.DNM_MSE_CD," & vbCrLf
        strSql = strSql & "ITTDNM.DNM_TRI_CD,ITTDNM.DNM_NOU_DT,ITTDNM.DNM_DEN_NO,ITTDNM.DNM_DEN_EDA" & vbCrLf
        strSql = strSql & ""
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSql) = True Then
                If .p_oleRdr.Read = True Then
                    If CDbl(.GetString(.p_oleRdr, 0)) = 0 Then
                        'データがない場合
                        .p_oleRdr.Close()
                        Return False
                    Else
                        '正常
                        GCNT = .GetString(.p_oleRdr, 0)
                        HB_CASE_SURYO = .GetString(.p_oleRdr, 1)
                        HB_BARA_SURYO = .GetString(.p_oleRdr, 2)
                        HB_GENKA_GAKU = .GetString(.p_oleRdr, 3)
                        HB_BAIKA_GAKU = .GetString(.p_oleRdr, 4)
                        HA_CASE_SURYO = .GetString(.p_oleRdr, 5)
                        HA_BARA_SURYO = .GetString(.p_oleRdr, 6)
                        HA_GENKA_GAKU = .GetString(.p_oleRdr, 7)
                        HA_BAIKA_GAKU = .GetString(.p_oleRdr, 8)
                    End If
                Else
                    '存在しない場合
                    .p_oleRdr.Close()
                    Return False
                End If
                ' If OpenReader fails, the function simply ends and the totals stay at the zeros
                ' set above.
                .p_oleRdr.Close()
            End If
        End With
    End Function
#End Region

#Region "CSV作成処理"

    ''' <summary>
    ''' Writes every record of the export through LP_WriteRecords and returns True after closing the
    ''' writer; a failure surfaces only as an exception. strTemp is the partly filled line carried
    ''' from record to record. strMixedFlg is the strMixedRec of the last record written. Both pass
    ''' through every LP_WriteRecords call in output order.
    ''' </summary>
    Private Function CreateSndFile()

        Dim ixDataRowCnt As Integer
        ' The file header and both trailers read row 0 or the last row, so at least one row is
        ' needed; Button_Click only gets here after LP_DataCheckProc found a non-zero count.
        Dim ixDataRow() As DataRow = dsTemp.Tables(0).Select()
        datEnd = Now

        Dim tmp As String
        Dim strTemp As String
        Dim strMixedFlg As String

        '改行コードの設定
        Select Case strIdtLine
            ' The terminator comes from the IDTLINE setting, so LP_GetConfigInfo has to run before
            ' this method.
            Case "CRLF"
                objSwriter.NewLine = vbCrLf
            Case "CR"
                objSwriter.NewLine = vbCr
            Case "LF"
                objSwriter.NewLine = vbLf
            Case "TAB"
                objSwriter.NewLine = vbTab
            Case Else
                objSwriter.NewLine = ""
        End Select

        strTemp = String.Empty
        tmp = String.Empty
        ' Starting at "YES" makes the first record act as if it followed a mixed record, so a
        ' mixed first record takes the length-check path in LP_WriteRecords.
        strMixedFlg = "YES"

        'ファイルヘッダレコード構成

        Dim objColFH As structRec = aryCol("FH")
        ' The file header is built from the first data row and written once, before any slip.
        If objColFH.strUsage = "YES" Then
            objConfFH.ConvData(ixDataRow(0), tmp)
            strTemp = LP_WriteRecords(strTemp, tmp, objColFH, strMixedFlg)
            strMixedFlg = objColFH.strMixedRec
        End If

        ' These hold the previous row and its six key fields. A row starts a new slip when any key
        ' differs from the saved ones. On the first row, the empty and zero starting values differ
        ' unless that row's own keys are all empty or zero.
        Dim drwSave As DataRow = Nothing
        Dim strSaveBST_CD As String = String.Empty
        Dim strSaveGRP_CD As String = String.Empty
        Dim strSaveMSE_CD As String = String.Empty
        Dim intSaveNOU_DT As Integer = 0
        Dim strSaveDEN_NO As String = String.Empty
        Dim shtSaveDEN_EDA As Short = 0

        'ループ開始（納品伝票データ）
        For ixDataRowCnt = ixDataRow.GetLowerBound(0) To ixDataRow.GetUpperBound(0)
            '伝票ヘッダがブレイクした？

            '最初はFALSEが返る．２件目以降は必ずここで書き込む
            If Not (strSaveBST_CD = ixDataRow(ixDataRowCnt)("DNH_BST_CD") _
                    And strSaveGRP_CD = ixDataRow(ixDataRowCnt)("DNH_GRP_CD") _
                    And strSaveMSE_CD = ixDataRow(ixDataRowCnt)("DNH_MSE_CD") _
                    And intSaveNOU_DT = CInt(ixDataRow(ixDataRowCnt)("DNH_NOU_DT")) _
                    And strSaveDEN_NO = ixDataRow(ixDataRowCnt)("DNH_DEN_NO") _
                    And shtSaveDEN_EDA = CShort(ixDataRow(ixDataRowCnt)("DNH_DEN_EDA"))) Then

                'データが取得されているか？
                If Not IsNothing(drwSave) Then
                    '======================================================================================
                    'フッタ処理（DT)
                    '======================================================================================

                    Dim objColDT As structRec = aryCol("DT")
                    ' A slip change first closes the previous slip. Its trailer is built from
                    ' drwSave, the last row of that slip, so the DT converter sees the previous
                    ' slip's values and not the new row's.
                    If objColDT.strUsage = "YES" Then
                        objConfDT.ConvData(drwSave, tmp)
                        'レコードの出力
                        strTemp = LP_WriteRecords(strTemp, tmp, objColDT, strMixedFlg)
                        strMixedFlg = objColDT.strMixedRec
                    End If
                End If

                '============================================================================================
                ' 伝票ヘッダーレコード(DH)書込み処理
                '============================================================================================
                Dim objColDH As structRec = aryCol("DH")
                ' LP_CreateDataSet2 runs only while DH is in use, so only then are the totals
                ' passed to DM below the current slip's; otherwise the fields keep whatever values
                ' they last held.
                If objColDH.strUsage = "YES" Then

                    LP_CreateDataSet2(ixDataRow(ixDataRowCnt))
                    ' ﾃﾞｰﾀの成型
                    objConfDH.ConvData(ixDataRow(ixDataRowCnt), tmp, GCNT, HB_CASE_SURYO, HB_BARA_SURYO, _
                                        HB_GENKA_GAKU, HB_BAIKA_GAKU, _
                                        HA_CASE_SURYO, HA_BARA_SURYO, _
                                        HA_GENKA_GAKU, HA_BAIKA_GAKU)

                    'レコードの出力
                    strTemp = LP_WriteRecords(strTemp, tmp, objColDH, strMixedFlg)
                    strMixedFlg = objColDH.strMixedRec
                End If

                '====================================================================================================
                ' ヘッダーオプションレコード（HO）書込み処理
                '====================================================================================================
                Dim objColHO As structRec = aryCol("HO")
                ' The header option record is written after DH and only on a slip change, built
                ' from the slip's first row.
                If objColHO.strUsage = "YES" Then

                    ' ﾃﾞｰﾀの成型
                    objConfHO.ConvData(ixDataRow(ixDataRowCnt), tmp)
                    'レコードの出力
                    strTemp = LP_WriteRecords(strTemp, tmp, objColHO, strMixedFlg)
                    strMixedFlg = objColHO.strMixedRec
                End If
            End If
            '============================================================================================
            ' 伝票明細(DM)書込み処理
            '============================================================================================
            Dim objColDM As structRec = aryCol("DM")
            ' Detail and detail option records are written for every row, including the single
            ' null-detail row of a header that has no details.
            If objColDM.strUsage = "YES" Then

                ' ﾃﾞｰﾀの成型
                objConfDM.ConvData(ixDataRow(ixDataRowCnt), tmp, GCNT, HB_CASE_SURYO, HB_BARA_SURYO, _
                    HB_GENKA_GAKU, HB_BAIKA_GAKU, _
                    HA_CASE_SURYO, HA_BARA_SURYO, _
                    HA_GENKA_GAKU, HA_BAIKA_GAKU)
                'レコードの出力
                strTemp = LP_WriteRecords(strTemp, tmp, objColDM, strMixedFlg)
                strMixedFlg = objColDM.strMixedRec
            End If

            '============================================================================================
            ' 伝票明細オプションレコード(MO)書込み処理
            '============================================================================================
            Dim objColMO As structRec = aryCol("MO")
            If objColMO.strUsage = "YES" Then

                ' ﾃﾞｰﾀの成型
                objConfMO.ConvData(ixDataRow(ixDataRowCnt), tmp)
                'レコードの出力
                strTemp = LP_WriteRecords(strTemp, tmp, objColMO, strMixedFlg)
                strMixedFlg = objColMO.strMixedRec
            End If


            '伝票ヘッダーを保存
            strSaveBST_CD = ixDataRow(ixDataRowCnt)("DNH_BST_CD")
            ' The keys are saved after the record writes, so the comparison at the top of the next
            ' pass sees this row's values.
            strSaveGRP_CD = ixDataRow(ixDataRowCnt)("DNH_GRP_CD")
            strSaveMSE_CD = ixDataRow(ixDataRowCnt)("DNH_MSE_CD")
            intSaveNOU_DT = ixDataRow(ixDataRowCnt)("DNH_NOU_DT")
            strSaveDEN_NO = ixDataRow(ixDataRowCnt)("DNH_DEN_NO")
            shtSaveDEN_EDA = ixDataRow(ixDataRowCnt)("DNH_DEN_EDA")

            'ドロップした納品伝票ワークを退避する
            drwSave = ixDataRow(ixDataRowCnt)

        Next
        '============================================================================================
        ' トレーラレコード書込み処理
        '============================================================================================
        Dim objColDT2 As structRec = aryCol("DT")
        ' 文字変換／ファイル書込処理
        If objColDT2.strUsage = "YES" Then
            ' The last slip has no following change, so its trailer is written here from the final
            ' row; the file trailer below uses the final row as well.
            objConfDT.ConvData(ixDataRow(ixDataRow.GetUpperBound(0)), tmp)
            'レコードの出力
            strTemp = LP_WriteRecords(strTemp, tmp, objColDT2, strMixedFlg)
            strMixedFlg = objColDT2.strMixedRec
        End If

        '============================================================================================
        ' ファイルトレーラレコード処理
        '============================================================================================
        Dim objColFT As structRec = aryCol("FT")
        ' 文字変換／ファイル書込処理
        If objColFT.strUsage = "YES" Then
            objConfFT.ConvData(ixDataRow(ixDataRow.GetUpperBound(0)), tmp)
            'レコードの出力
            strTemp = LP_WriteRecords(strTemp, tmp, objColFT, strMixedFlg)
            strMixedFlg = objColFT.strMixedRec
        End If

        ' Anything still pending is padded and written as the last line; a buffer that holds only
        ' spaces is dropped.
        If Trim(strTemp) <> String.Empty Then
            strTemp = ITZ99Z.p_ITZ09A.RPadB(strTemp, intBaseLen)
            objSwriter.WriteLine(strTemp)
        End If

        objSwriter.Close()

        Return True


    End Function

    ''' <summary>
    ''' Adds one formatted record to the pending line strOld and returns the new pending text,
    ''' writing finished lines to objSwriter along the way; LenB gives the lengths compared with
    ''' intBaseLen, and RPadB pads every written line to intBaseLen. A mixed record that follows a
    ''' non-mixed one starts a new line. Otherwise, mixed and multi records are packed together
    ''' while the combined length fits. Any other record flushes what is pending and takes a line of
    ''' its own.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, _
                ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        Dim intCheckLen As Integer

        ' Worked example with intBaseLen 128: pending 60 plus a new 60 is 120, under 128, so both
        ' stay pending. A further 8 makes exactly 128, so the line is written and nothing stays
        ' pending. Had a 60 come instead of the 8, 180 would exceed 128, so the pending 120 would
        ' be padded and written, and the 60 would become the new pending text.
        If paraStruct.strMixedRec = "YES" Then
            ' A record after a non-mixed one may not share its line, so any pending text is
            ' written first and this record begins the next line.
            If strOldMixed = "NO" Then
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                Return strOld
            Else
                intCheckLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If intCheckLen > intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew
                        Return strOld
                    End If
                ElseIf intCheckLen = intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Return strOld
                Else
                    strOld = strOld & strNew
                    Return strOld
                End If
            End If
            If paraStruct.strMultiRec = "YES" Then
                If strOldMixed = "NO" Then
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                    strOld = strOld & strNew
                Else
                    intCheckLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                    If intCheckLen > intBaseLen Then
                        If strOld <> String.Empty Then
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                            Return strOld
                        End If
                    ElseIf intCheckLen = intBaseLen Then
                        If strOld <> String.Empty Then
                            strOld = strOld & strNew
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                            Return strOld
                        End If
                    Else
                        strOld = strOld & strNew
                        Return strOld
                    End If
                End If
            End If
            ' Reached only when nothing is pending and the record alone is longer than intBaseLen;
            ' the record then goes through RPadB onto a line of its own.
            If strOld = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
        Else
            ' Multi records are packed by length the same way as mixed ones, but the previous
            ' record's mixed flag is not consulted.
            If paraStruct.strMultiRec = "YES" Then
                intCheckLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)

                If intCheckLen > intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew
                        Return strOld
                    End If
                    ' A record longer than intBaseLen with nothing pending is written alone, and
                    ' nothing stays pending.
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                ElseIf intCheckLen = intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                Else
                    strOld = strOld & strNew
                    Return strOld
                End If
                Return strOld
            Else
                '足らない時は空白で埋める
                If strOld <> String.Empty Then
                    ' With neither flag set, the record never shares a line: pending text is
                    ' written first, then the record is padded and written, so the returned buffer
                    ' is empty.
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                '足らなかった分を追加
                strOld = strOld & strNew
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If
        End If
        Return strOld
    End Function
    ''' <summary>
    ''' Reads the IJYFMT settings, sorted by KEY1 and then KEY2, into aryCol and the file-level
    ''' fields, checks them, then builds the seven converters and loads layout information for each
    ''' record in use. Rows with KEY1 FILE set BASELEN, IDTPOS, IDTLEN and IDTLINE; every other row
    ''' sets one KEY3 attribute (IDENT, USAGE, MULTIREC, MIXEDREC or RECLEN) of the record named by
    ''' KEY2. Returns True only when every check passes.
    ''' </summary>
    Private Function LP_GetConfigInfo()
        '設定ファイルデータを配列に格納する
        Dim intl As Integer
        Dim strRCID As String
        Dim objCol As structRec
        Dim blnRet As Boolean
        '接続共通情報設定(システムコンフィグファイル)の読込

        aryCol = Nothing
        ' aryCol is rebuilt at the start of each call, so records from an earlier click are not
        ' carried over.
        aryCol = New SortedList


        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", "IJYFMT") Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If

        '取り出した設定ファイル内容を配列にセットする
        Dim aryRetCol() As DataRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("IJYFMT").Select("", "KEY1 ASC,KEY2 ASC")
        ' An upper bound of 0 or less means fewer than two rows, so a single settings row is
        ' rejected as well as none at all.
        If aryRetCol.GetUpperBound(0) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If


        ' strRCID tracks the record ID being collected; a change in KEY2 closes that record,
        ' checks it and adds it to aryCol. Each record ID's rows must therefore be consecutive,
        ' because SortedList.Add throws on a key that is already present.
        strRCID = String.Empty '一つ前の用途を退避
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty

        Dim intCntRec As Integer = 0
        objCol = New structRec
        objCol.strIdent = String.Empty
        objCol.strUsage = String.Empty
        ' MULTIREC and MIXEDREC default to NO when absent, while USAGE, IDENT and RECLEN must be
        ' present for a record in use.
        objCol.strMultiRec = "NO"
        objCol.strMixedRec = "NO"
        objCol.intRecLen = 0
        objCol.strRecID = String.Empty

        'データ部分の処理
        For intl = aryRetCol.GetLowerBound(0) To aryRetCol.GetUpperBound(0)
            '未設定の場合

            If IsDBNull(aryRetCol(intl)("KUBUN")) Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If
            If IsDBNull(aryRetCol(intl)("KEY1")) Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If
            If IsDBNull(aryRetCol(intl)("KEY2")) Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If
            ' FILE rows play no part in grouping records, so they do not close the record being
            ' collected.
            If aryRetCol(intl)("KEY1") = "FILE" Then
                If aryRetCol(intl)("KEY2") = "BASELEN" Then
                    intBaseLen = aryRetCol(intl)("VALUE")
                ElseIf aryRetCol(intl)("KEY2") = "IDTPOS" Then
                    intIdtPos = aryRetCol(intl)("VALUE")
                ElseIf aryRetCol(intl)("KEY2") = "IDTLEN" Then
                    intIdtLen = aryRetCol(intl)("VALUE")
                ElseIf aryRetCol(intl)("KEY2") = "IDTLINE" Then
                    strIdtLine = aryRetCol(intl)("VALUE")
                Else
                    'Do Nothing
                End If
            Else

                ' A null KEY3 ends the read with False and shows no message.
                If IsDBNull(aryRetCol(intl)("KEY3")) Then
                    blnRet = False
                    GoTo LP_EXIT
                End If
                '最初の一回だけ
                If strRCID = String.Empty Then
                    strRCID = aryRetCol(intl)("KEY2")
                End If

                'レコードが変わった時（新しいレコードの時）
                If aryRetCol(intl)("KEY2") <> strRCID Then
                    '項目チェック
                    If objCol.strUsage = String.Empty Then
                        'レコード使われているかどうか読めない
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
                        blnRet = False
                        GoTo LP_EXIT
                    ElseIf objCol.strUsage = "YES" Then
                        '使われているときに必要なパラメーターを読んでいるかどうか
                        If objCol.strIdent = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                            blnRet = False
                            GoTo LP_EXIT
                        ElseIf objCol.intRecLen = 0 Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                            blnRet = False
                            GoTo LP_EXIT
                        Else
                            'Do Nothing
                        End If
                    End If

                    '構造体を配列にセット
                    aryCol.Add(objCol.strRecID, objCol)
                    '作り直し
                    intCntRec = intCntRec + 1
                    objCol = Nothing
                    objCol = New structRec
                    objCol.strIdent = String.Empty
                    objCol.strUsage = String.Empty
                    objCol.strMultiRec = "NO"
                    objCol.strMixedRec = "NO"
                    objCol.intRecLen = 0
                    objCol.strRecID = String.Empty

                    strRCID = aryRetCol(intl)("KEY2")

                End If

                objCol.strRecID = aryRetCol(intl)("KEY2")

                Select Case aryRetCol(intl)("KEY3")
                    Case "IDENT"
                        ' A null IDENT or USAGE is stored as empty text, which the checks at the
                        ' next record change or after the loop then report.
                        If IsDBNull(aryRetCol(intl)("VALUE")) Then
                            objCol.strIdent = String.Empty
                        Else
                            objCol.strIdent = aryRetCol(intl)("VALUE")
                        End If
                    Case "USAGE"
                        If IsDBNull(aryRetCol(intl)("VALUE")) Then
                            objCol.strUsage = String.Empty
                        Else
                            objCol.strUsage = aryRetCol(intl)("VALUE")
                        End If
                    Case "MULTIREC"
                        If Not IsDBNull(aryRetCol(intl)("VALUE")) Then
                            objCol.strMultiRec = aryRetCol(intl)("VALUE")
                        End If
                    Case "MIXEDREC"
                        If Not IsDBNull(aryRetCol(intl)("VALUE")) Then
                            objCol.strMixedRec = CStr(aryRetCol(intl)("VALUE"))
                        End If
                    Case "RECLEN"
                        ' A non-numeric RECLEN counts as 0, and for a record in use that fails the
                        ' record-length check.
                        If Not IsNumeric(aryRetCol(intl)("VALUE")) Then
                            objCol.intRecLen = 0
                        Else
                            objCol.intRecLen = aryRetCol(intl)("VALUE")
                        End If
                    Case Else
                        'Do Nothing
                End Select
            End If
        Next intl


        ' The last record has no following KEY2 change, so its checks and Add are repeated here.
        ' When there are no non-FILE rows at all, USAGE is still empty and this check fails.
        If objCol.strUsage = String.Empty Then
            'レコード使われているかどうか読めない
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
            blnRet = False
            GoTo LP_EXIT
        ElseIf objCol.strUsage = "YES" Then
            '使われているときに必要なパラメーターを読んでいるかどうか
            If objCol.strIdent = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                blnRet = False
                GoTo LP_EXIT
            ElseIf objCol.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                blnRet = False
                GoTo LP_EXIT
            Else
                'Do Nothing
            End If
        End If

        '構造体を配列にセット
        aryCol.Add(objCol.strRecID, objCol)
        intCntRec = intCntRec + 1
        ' The file-level settings are checked only after all records, so a missing BASELEN is
        ' reported only once every record has passed.
        If intBaseLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If
        If intIdtPos = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If
        If intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If
        objCol = New structRec  '項目クリア

        If aryCol.Count = 0 Then
            'ﾚｺｰﾄﾞがないって言うこと
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If
        ' Converters are created for all seven record types, but GetRecordInf runs only for those
        ' whose USAGE is YES; a record ID missing from aryCol reads as an empty structRec and is
        ' skipped.
        objConfFH = New ClsITZ09H(ITZ99Z, "IJYRLFH")
        objConfDH = New ClsITZ09H(ITZ99Z, "IJYRLDH")
        objConfHO = New ClsITZ09H(ITZ99Z, "IJYRLHO")
        objConfDM = New ClsITZ09H(ITZ99Z, "IJYRLDM")
        objConfMO = New ClsITZ09H(ITZ99Z, "IJYRLMO")
        objConfDT = New ClsITZ09H(ITZ99Z, "IJYRLDT")
        objConfFT = New ClsITZ09H(ITZ99Z, "IJYRLFT")

        objCol = aryCol("FH")
        If objCol.strUsage = "YES" Then
            If Not objConfFH.GetRecordInf() Then
                'ﾚｺｰﾄﾞがないって言うこと
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", Me.Text)
                blnRet = False
                GoTo LP_EXIT

            End If
        End If

        objCol = aryCol("DH")
        If objCol.strUsage = "YES" Then
            If Not objConfDH.GetRecordInf() Then
                'ﾚｺｰﾄﾞがないって言うこと
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", Me.Text)
                blnRet = False
                GoTo LP_EXIT

            End If
        End If

        objCol = aryCol("HO")
        If objCol.strUsage = "YES" Then
            If Not objConfHO.GetRecordInf() Then
                'ﾚｺｰﾄﾞがないって言うこと
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", Me.Text)
                blnRet = False
                GoTo LP_EXIT

            End If
        End If
        objCol = aryCol("DM")
        If objCol.strUsage = "YES" Then
            If Not objConfDM.GetRecordInf() Then
                'ﾚｺｰﾄﾞがないって言うこと
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", Me.Text)
                blnRet = False
                GoTo LP_EXIT

            End If
        End If

        objCol = aryCol("MO")
        If objCol.strUsage = "YES" Then
            If Not objConfMO.GetRecordInf() Then
                'ﾚｺｰﾄﾞがないって言うこと
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", Me.Text)
                blnRet = False
                GoTo LP_EXIT

            End If
        End If

        objCol = aryCol("DT")
        If objCol.strUsage = "YES" Then
            If Not objConfDT.GetRecordInf() Then
                'ﾚｺｰﾄﾞがないって言うこと
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", Me.Text)
                blnRet = False
                GoTo LP_EXIT

            End If
        End If
        objCol = aryCol("FT")
        If objCol.strUsage = "YES" Then
            If Not objConfFT.GetRecordInf() Then
                'ﾚｺｰﾄﾞがないって言うこと
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", Me.Text)
                blnRet = False
                GoTo LP_EXIT

            End If
        End If

        blnRet = True

' Every failure jumps here. The converters are cleared, while aryCol and the file-level fields
' keep whatever had been read.
LP_EXIT:
        '失敗時は構成情報を破棄する
        If Not blnRet Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If
        Return blnRet
    End Function

    ''' <summary>
    ''' Lets the user pick the output file with ctlDlg, starting in the WKPATH folder from the
    ''' system settings, or in c:\ when that setting is not found. The chosen name only fills
    ''' txtpath; the file is created later, when Button_Click opens the writer.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkpath.Click
        Dim strDefPath As String

        Dim aryConfData() As DataRow
        '－－デフォルトパスの取得－－
        With ITZ99Z.p_ITZ09E
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), aryConfData) Then
                'データが見つかった場合
                strDefPath = aryConfData(0)("VALUE")
            Else
                strDefPath = "c:\"
            End If
        End With

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strDefPath, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex counts from 1, so 2 preselects the all-files filter.
        ctlDlg.FilterIndex = 2
        ' RestoreDirectory puts the current directory back after the dialog closes, so browsing
        ' here does not change where relative paths resolve.
        ctlDlg.RestoreDirectory = True

        If ctlDlg.ShowDialog() = DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If
    End Sub
#End Region

End Class
