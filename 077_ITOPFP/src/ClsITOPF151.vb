' Exports ITTSHH rows for the current chain and vendor codes to a Shift_JIS text file, as
' fixed-length lines or as CSV lines, from a Windows Forms screen. On load the store, closing-date
' and period combo boxes are filled from distinct ITTSHH values. On submit the handler validates
' the inputs, opens the output file, builds the shared filter strSQLWhere and counts rows in
' LP_DataCheckProc, loads the rows with LP_CreateDataSet, reads the record layout with
' LP_GetConfigInfo, and then writes through CreateSndFile or CreateSndFileCSV. The calls must run
' in that order, because each reads fields the previous one set: strSQLWhere, dsTemp, strFormat,
' aryCol, intBaseLen, strIdtLine and the seven ClsITZ09H converters. Records go out as FH, then
' for each run of consecutive rows with the same SHH_MSE_CD and SHH_TRI_CD a DH and HO, a DM and
' MO per row and a closing DT, and finally FT.
Option Strict Off
Option Explicit On 
Imports ITZ  '共通クラス参照時に記述
Imports ITZ.ITZPublic
Imports ITZP
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ09A  '文字列操作
Imports ITZP.ClsITZ09D  'データアクセス
Imports ITZP.ClsITZ09C  'メッセージ制御
Imports System.IO

Partial Public Class ClsITOPF151

#Region "変数"
    ''' <summary>
    ''' Shared context passed to the two-argument constructor; it supplies the chain and vendor
    ''' codes, configuration, message boxes, logging and the RPadB and LenB helpers used below.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Supplies the data access object p_ITZ09D and the combo loader p_ITZ09G used for every ITTSHH
    ''' query here.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    ''' <summary>
    ''' Holds the ITTSHH rows loaded by LP_CreateDataSet; both export methods read only its first
    ''' table.
    ''' </summary>
    Private dsTemp As DataSet
    Private datSyori As String          '処理年月
    Private datEnd As Date              '終了年月
    Private MyClsID As String = "ITOPF" '処理ID
    Private MyClsSubID As String = "ITOPF15" '処理サブID

    Const Zenten = "全店"
    Const Kara = "～"


    Const MyFileID As String = "SH"       'ファイルＩＤ(SH)

    ''' <summary>
    ''' WHERE fragment built by LP_DataCheckProc from the three combo boxes and appended unchanged
    ''' by LP_CreateDataSet, so the count and the data query select the same rows; each clause
    ''' starts with AND.
    ''' </summary>
    Private strSQLWhere As String
    '対象データ設定用変数
    Private objConfFH As ITZP.ClsITZ09H     'ファイルヘッダーオブジェクト
    ''' <summary>
    ''' Like objConfFH and the converters below it, this object is created by LP_GetConfigInfo with
    ''' a layout name of CSHRL or FSHRL plus the record ID, and is set to Nothing again whenever
    ''' that method fails.
    ''' </summary>
    Private objConfDH As ITZP.ClsITZ09H     '伝票ヘッダーオブジェクト
    Private objConfHO As ITZP.ClsITZ09H     '伝票ヘッダーオプションオブジェクト
    Private objConfDM As ITZP.ClsITZ09H     '伝票明細オブジェクト
    Private objConfMO As ITZP.ClsITZ09H     '伝票明細オプションオブジェクト
    Private objConfDT As ITZP.ClsITZ09H     '伝票トレーラーオブジェクト
    Private objConfFT As ITZP.ClsITZ09H     'ファイルトレーラーオブジェクト

    ''' <summary>
    ''' Output path, taken from txtpath when the submit handler opens the writer.
    ''' </summary>
    Private strFileName As String
    ''' <summary>
    ''' Line width for fixed-length output, read from the FILE/BASELEN setting; LP_WriteRecords
    ''' packs records up to this length and pads every line it writes to it.
    ''' </summary>
    Private intBaseLen As Integer
    ''' <summary>
    ''' Read from FILE/IDTLEN and required to be non-zero only when the format is FIXED.
    ''' </summary>
    Private intIdtLen As Integer
    ''' <summary>
    ''' Configuration ID, FSHFMT or CSHFMT, chosen by the format radio buttons and released with
    ''' DropConfData after the export.
    ''' </summary>
    Private strFileID As String
    ''' <summary>
    ''' FIXED or CSV; LP_GetConfigInfo tests this field, not its strFMT argument, so the submit
    ''' handler must set it before that call.
    ''' </summary>
    Private strFormat As String
    ''' <summary>
    ''' Read from FILE/IDTPOS and required to be non-zero in both formats.
    ''' </summary>
    Private intIdtPos As Integer
    ''' <summary>
    ''' Line-end setting from FILE/IDTLINE: CRLF, CR, LF or TAB; any other value makes the writer's
    ''' NewLine empty.
    ''' </summary>
    Private strIdtLine As String

    ''' <summary>
    ''' LP_DataCheckProc keeps only the text before the first colon of the store item as the store
    ''' code.
    ''' </summary>
    Private Const c_strSep As String = ":"   'コンボボックスの項目分割文字
    ''' <summary>
    ''' Opened by the submit handler before any data is checked, so the target file is created or
    ''' truncated even when the check then fails; the export methods close it and the handler closes
    ''' it again.
    ''' </summary>
    Private objSwriter As StreamWriter
    ''' <summary>
    ''' Maps a record ID (the KEY2 of the layout configuration, such as FH or DM) to its structRec,
    ''' built by LP_GetConfigInfo. Looking up an absent ID yields a default structRec whose strUsage
    ''' is not YES, so that record type is skipped.
    ''' </summary>
    Private aryCol As SortedList
    ''' <summary>
    ''' Settings of one record type, gathered from the configuration rows that share one KEY2.
    ''' </summary>
    Private Structure structRec
        Dim strRecID As String      'レコードＩＤ
        Dim strIdent As String      'レコード識別子
        Dim strUsage As String      'レコード使用有無
        ''' <summary>
        ''' YES, with strMixedRec not YES, still lets LP_WriteRecords pack this record into the
        ''' pending line when it fits.
        ''' </summary>
        Dim strMultiRec As String   '複数レコード
        ''' <summary>
        ''' YES lets this record share a line with earlier records; the callers pass this value on
        ''' as strOldMixed to the next record's LP_WriteRecords call.
        ''' </summary>
        Dim strMixedRec As String   '前のレコード退避
        ''' <summary>
        ''' Only tested to be non-zero, and only when the format is FIXED.
        ''' </summary>
        Dim intRecLen As Integer    'レコード長(FIXのみ)
    End Structure


#End Region

#Region "新規作成"
    ''' <summary>
    ''' Leaves ITZ99Z and ITO99Z as Nothing, yet OnLoad and every handler dereference them, so only
    ''' the two-argument constructor gives a working form.
    ''' </summary>
    Public Sub New()
        MyBase.new()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Keeps both shared objects for the lifetime of the form.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub
#End Region

#Region "フォームイベント"
#Region "OnLoad"
    ''' <summary>
    ''' Loads this screen's module settings and applies them to the form, then fills the combo boxes
    ''' and logs the start. If GetConfFile fails, none of this runs and the combos stay empty.
    ''' MyBase.OnLoad is not called, so handlers of the Load event are not raised.
    ''' </summary>
    Protected Overloads Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ''コントロールの変数設定
        If ITZ99Z.p_ITZ09E.GetConfFile(MyClsID, MyClsSubID, MyClsSubID) Then
            ' SetFrmProp takes the table named after MyClsSubID that GetConfFile has just loaded.
            ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(MyClsSubID))
            'ステータスバー設定
            LP_SetDisplayStatus()

            LPblnSetcbobox()

            '画面のリフレッシュ
            Refresh()

            '操作履歴書き込みモジュールコール
            ITZ99Z.p_ITZ09F.WriteOPHistory(LogFileWriteKUBUN.et_Start, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End If

    End Sub
#End Region

#Region "ツールバー"
    ''' <summary>
    ''' Only the first button of ctlToolBar_Exit closes the form; clicks on any other button do
    ''' nothing.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Dim intIndex As Integer = ctlToolBar_Exit.Buttons.IndexOf(e.Button)
        If intIndex = 0 Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "OnClosing"
    ''' <summary>
    ''' Nothing sets e.Cancel, so closing always proceeds; MyBase.OnClosing is not called, so
    ''' handlers of the Closing event are not raised.
    ''' </summary>
    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub
#End Region

#Region "OnClosed"
    ''' <summary>
    ''' Releases the module settings loaded in OnLoad and logs the end of the screen under the form
    ''' name.
    ''' </summary>
    Protected Overloads Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'モジュール定義ファイルのクリア
        ITZ99Z.p_ITZ09E.DropConfData(MyClsID, MyClsSubID, MyClsSubID)

        '操作履歴書き込みモジュールコール
        ITZ99Z.p_ITZ09F.WriteOPHistory(LogFileWriteKUBUN.et_Start, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub


#End Region

#Region "ステータスバー"

    ''' <summary>
    ''' Hides ctlToolBar; the exit button sits on the separate ctlToolBar_Exit.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()

        ctlToolBar.Visible = False
    End Sub

#End Region

#End Region

#Region "コンボボックス設定"
    Private Sub LPblnSetcbobox()
        LPblnSetcbo()
    End Sub

    ''' <summary>
    ''' Fills three combo boxes from non-deleted ITTSHH rows of the current chain and vendor. Each
    ''' later list is filled only if the earlier query returned items, so an empty store result
    ''' leaves all three lists unchanged.
    ''' </summary>
    Private Sub LPblnSetcbo()
        Dim strSQL As String
        ' Stores come out in descending code order; the chain and vendor codes are quoted through
        ' LP_SqlStr.
        strSQL = " SELECT DISTINCT ITTSHH.SHH_MSE_CD ,ITTSHH.SHH_MSE_NM" & vbCrLf
        strSQL = strSQL & " FROM ITTSHH " & vbCrLf
        strSQL = strSQL & " WHERE ITTSHH.SHH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & "  AND ITTSHH.SHH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & "  AND ITTSHH.SHH_DEL_F = 0" & vbCrLf
        strSQL = strSQL & "ORDER BY ITTSHH.SHH_MSE_CD DESC"

        Dim aryValue() As Object

        ITO99Z.p_ITZ09G.GetCboString(aryValue, 1, strSQL, True)

        ' With Option Strict Off the element count converts to Boolean, so any non-zero count is
        ' true.
        If aryValue.GetLength(0) Then
            cboMse.Items.Clear()

            ' Replaces element 0 with 全店 followed by the separator; LP_DataCheckProc reads the
            ' text before the colon and treats 全店 as no store filter.
            aryValue(0) = Zenten & c_strSep

            ' Adds a copy of the array and selects the first item, so the all-stores entry is
            ' preselected.
            cboMse.Items.AddRange(aryValue.Clone())
            cboMse.SelectedIndex = 0

            '締年月日プルダウン
            strSQL = " SELECT DISTINCT format(ITTSHH.SHH_SIME_DT,'####/##/##') " & vbCrLf
            strSQL = strSQL & " FROM ITTSHH " & vbCrLf
            strSQL = strSQL & " WHERE ITTSHH.SHH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
            strSQL = strSQL & "  AND ITTSHH.SHH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
            strSQL = strSQL & "  AND ITTSHH.SHH_DEL_F = 0" & vbCrLf

            ' The SQL format pattern '####/##/##' shows a stored number such as 20240131 as
            ' 2024/01/31; LP_DataCheckProc removes the slashes again to compare it as a number.
            ITO99Z.p_ITZ09G.GetCboString(aryValue, 0, strSQL, True)

            If aryValue.GetLength(0) Then
                CboSime.Items.Clear()
                ' No item is selected here, so the closing date starts blank, and the submit
                ' handler does not require it.
                CboSime.Items.AddRange(aryValue.Clone())

                '対象期間プルダウン
                strSQL = " SELECT DISTINCT (format(ITTSHH.SHH_KIKAN_ST,'####/##/##') & '～' & format(ITTSHH.SHH_KIKAN_ED,'####/##/##')) " & vbCrLf
                strSQL = strSQL & " FROM ITTSHH " & vbCrLf
                strSQL = strSQL & " WHERE ITTSHH.SHH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                strSQL = strSQL & "  AND ITTSHH.SHH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
                strSQL = strSQL & "  AND ITTSHH.SHH_DEL_F = 0" & vbCrLf

                ' Each item has the form start～end, for example 2024/01/01～2024/01/31, built in
                ' SQL with & concatenation; LP_DataCheckProc splits it back on ～.
                ITO99Z.p_ITZ09G.GetCboString(aryValue, 0, strSQL, True)
                If aryValue.GetLength(0) Then
                    CboKikan.Items.Clear()
                    ' Also left unselected; the submit handler requires a period to be chosen.
                    CboKikan.Items.AddRange(aryValue.Clone())
                End If
            End If
        End If
    End Sub
#End Region

#Region "ボタン押下処理"
    '=========================================================================
    '処理名: ボタン押下
    '
    '処理説明: 締情報ファイルを外部データに変換する
    '
    '===========================================================================================
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        ' Collects the controls that failed validation; each receives its message in Tag before
        ' SetCtlError shows them.
        Dim objCol As New Collection        'エラーコントロールコレクション

        'エラーフラグのクリア
        LPsubReleaseAllError()

        ' Checks stop at the first failure, in this order: store, period, format, then path. The
        ' closing date is optional.
        If Trim(cboMse.Text) = "" Then
            cboMse.Tag = lblMse.Text & "を" & "選択して下さい"
            objCol.Add(cboMse)
        ElseIf Trim(CboKikan.Text) = "" Then
            CboKikan.Tag = lblKikan.Text & "を" & "選択して下さい"
            objCol.Add(CboKikan)
        Else
            ' A missing format is reported with a message box and ends the handler at once, unlike
            ' the other checks, which go through objCol.
            If rdoFixed.Checked = False And rdoCSV.Checked = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "形式を指定してください", Me.Text)
                Exit Sub
            Else
                '参照パスの存在チェック
                If ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) = False Then
                    txtpath.Tag = "保存先" & "を入力して下さい"
                    objCol.Add(txtpath)
                Else
                    strFileName = txtpath.Text

                    ' ファイルオープン

                    Try
                        ' Opens the target as Shift_JIS text and overwrites any existing file. Any
                        ' exception here, not only a missing folder, is reported on txtpath as a
                        ' nonexistent destination. The writer stays open for the export methods.
                        objSwriter = New IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                    Catch ex As Exception
                        txtpath.Tag = "指定した保存先は存在しません"
                        objCol.Add(txtpath)
                    End Try

                End If
            End If
        End If

        'コントロールエラー時
        If objCol.Count > 0 Then
            ' Only a successful open leaves objCol empty, so the writer is never open when this
            ' branch runs.
            ITZ99Z.p_ITZ09C.SetCtlError(objCol)
        Else
            'データチェック
            If LP_DataCheckProc() = False Then
                ' Nothing matched the filter or the count query failed; the file opened above is
                ' closed and left empty.
                objSwriter.Close()
                Return
            End If

            'Wait状態
            Me.Cursor = Cursors.WaitCursor

            'データセットオブジェクトの生成
            LP_CreateDataSet()

            dsTemp = dsTemp

            ' LP_DataCheckProc has run before LP_CreateDataSet, which reuses the strSQLWhere it
            ' built. The chosen format now picks the configuration ID and the export method.
            If rdoFixed.Checked = True Then

                '設定ファイルＩＤ
                strFileID = "FSHFMT"

                ' Kept in the field because LP_GetConfigInfo reads strFormat for its FIXED-only
                ' checks.
                strFormat = "FIXED"   '出力形式

                ' On a configuration fault that method has already shown its message, so no
                ' further message appears and the file stays empty.
                If LP_GetConfigInfo(strFileID, strFormat) Then

                    ' CreateSndFile returns an untyped value; Not applied to its True or False
                    ' result picks the message.
                    If Not CreateSndFile() Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                    Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                    End If
                End If
            Else
                '設定ファイルＩＤ
                strFileID = "CSHFMT"

                strFormat = "CSV"   '出力形式

                If LP_GetConfigInfo(strFileID, strFormat) Then

                    If Not CreateSndFileCSV() Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                    Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                    End If
                End If

            End If

            ' Runs on every path through here, including a failed configuration read; after an
            ' export it closes the same writer a second time.
            objSwriter.Close()

            'モジュールコンフィグ情報の開放
            ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)

            '-カーソル制御-
            Cursor = System.Windows.Forms.Cursors.Default


        End If
    End Sub
#End Region

#Region "パラメータチェック"
    ''' <summary>
    ''' Builds strSQLWhere from the three combo boxes and counts the matching rows, returning True
    ''' only for a positive count. Each failure shows a message, and Exit Function returns the
    ''' default False.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean
        Dim strSQL As String
        Dim blnFlg As Boolean


        ' Cleared on each run so that clauses from an earlier submit are not kept.
        strSQLWhere = ""

        Dim wSEIKYU_CD As String         '支払店舗コード
        Dim wSEIKYU_DT As String         '締年月日
        Dim wKIKAN_ST As String
        Dim wKIKAN_ED As String

        '抽出条件の設定

        '支払店舗
        If Trim(cboMse.Text) = String.Empty Then
            wSEIKYU_CD = String.Empty
        Else
            ' Split uses the first character of c_strSep; for an item 0012:Main, cMse(0) is 0012,
            ' which becomes SHH_MSE_CD='0012'.
            Dim cMse() As String = cboMse.Text.Split(c_strSep)
            ' The all-stores entry adds no store condition.
            If cMse(0) = Zenten Then
                wSEIKYU_CD = String.Empty
            Else
                wSEIKYU_CD = cMse(0)
                strSQLWhere = strSQLWhere & " AND ITTSHH.SHH_MSE_CD='" & LP_SqlStr(wSEIKYU_CD) & "' " & vbCrLf
            End If
        End If

        '締年月日
        If Trim(CboSime.Text) = String.Empty Then
            wSEIKYU_DT = String.Empty
        Else
            ' 2024/01/31 becomes 20240131 and is compared unquoted through Val, so SHH_SIME_DT is
            ' matched as a number.
            wSEIKYU_DT = CboSime.Text.Replace("/", "")
            strSQLWhere = strSQLWhere & " AND ITTSHH.SHH_SIME_DT=" & Val(wSEIKYU_DT) & vbCrLf
        End If

        '対象期間
        If Trim(CboKikan.Text) = String.Empty Then
            wKIKAN_ST = String.Empty
            wKIKAN_ED = String.Empty
        Else
            ' Splitting 2024/01/01～2024/01/31 on ～ gives 20240101 and 20240131 after trimming and
            ' removing slashes; both must equal the stored start and end.
            Dim cKikan() As String = CboKikan.Text.Split(Kara)
            wKIKAN_ST = Trim(cKikan(0)).Replace("/", "")
            wKIKAN_ED = Trim(cKikan(1)).Replace("/", "")
            ' An empty side is compared as 0.
            If wKIKAN_ST = String.Empty Then
                wKIKAN_ST = "0"
            End If
            If wKIKAN_ED = String.Empty Then
                wKIKAN_ED = "0"
            End If
            strSQLWhere = strSQLWhere & " AND ITTSHH.SHH_KIKAN_ST =" & Val(wKIKAN_ST) & vbCrLf
            strSQLWhere = strSQLWhere & " AND ITTSHH.SHH_KIKAN_ED =" & Val(wKIKAN_ED) & vbCrLf
        End If

        ''データチェック
        strSQL = " SELECT "
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        strSQL = strSQL & " FROM  ITTSHH" & vbCrLf
        strSQL = strSQL & " WHERE ITTSHH.SHH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSHH.SHH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSHH.SHH_DEL_F = 0" & vbCrLf
        ' Uses the same base conditions as LP_CreateDataSet plus the filter, so a positive count
        ' here means the data query returns at least one row, which the exports need for
        ' dr_temp(0).
        strSQL = strSQL & strSQLWhere


        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                If .p_oleRdr.Read Then
                    ' The count is read as a string and converted with CDbl; zero shows message 10
                    ' and stops the export.
                    If CDbl(.GetString(.p_oleRdr, 0)) = 0 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        .p_oleRdr.Close()
                        blnFlg = False
                        Exit Function
                    End If
                Else
                    'エラーチェック
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    ' A count query that returns no row is treated like a failed query, with
                    ' message 5.
                    .p_oleRdr.Close()
                    blnFlg = False
                    Exit Function
                End If
            Else
                'エラーチェック
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                blnFlg = False
                Exit Function
            End If

            ' Reached only when the count is positive; the reader is closed on each path out of
            ' this block.
            .p_oleRdr.Close()

        End With


        '正常終了
        blnFlg = True

        Return blnFlg
    End Function

#End Region

#Region "テーブルセット"
    '=========================================================================
    '処理名:テーブルセットの生成
    '
    '処理説明:テーブルセットの生成
    '
    '===========================================================================================
    Private Function LP_CreateDataSet() As Boolean
        ' Reloads dsTemp with full ITTSHH rows for the chain, vendor and strSQLWhere. No ORDER BY
        ' is given, and the exports group only consecutive rows, so grouping follows the order in
        ' which rows come back.
        Dim strSQL As String
        Dim blnFlg As Boolean

        'データ格納データセットの生成
        dsTemp = Nothing
        dsTemp = New DataSet

        'メイン
        strSQL = "  SELECT ITTSHH.* FROM ITTSHH " & vbCrLf
        strSQL = strSQL & " WHERE ITTSHH.SHH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSHH.SHH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSHH.SHH_DEL_F = 0" & vbCrLf
        strSQL = strSQL & strSQLWhere

        'データセット破棄
        dsTemp = Nothing
        ' OpenDataSet fills dsTemp under the table name ITTSHH; the exports read it as Tables(0).
        ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSHH", strSQL)

        Return blnFlg

    End Function
#End Region


#Region "データファイル作成処理"
    '=========================================================================
    '処理名:データファイル作成処理関数
    '
    '処理説明:支払データファイルの作成を行う(固定長)
    '
    '===========================================================================================
    Private Function CreateSndFile()
        ' Each record type is converted by its ClsITZ09H object and handed to LP_WriteRecords,
        ' which packs records into lines of intBaseLen. Returns True after closing the writer, or
        ' False after logging any exception.
        Try
            Dim intRp As Integer

            ' Pending line content not yet written; each LP_WriteRecords call returns the updated
            ' buffer.
            Dim wData_ou1 As String
            ' Receives each converted record from ConvData.
            Dim wData_ou2 As String
            ' strMixedRec of the last record passed to LP_WriteRecords, handed to the next call as
            ' strOldMixed.
            Dim wPreOpt As String
            ' Group keys of the previous row: wSEIKYU_CD holds SHH_MSE_CD and wSEIKYU_DT holds
            ' SHH_TRI_CD.
            Dim wSEIKYU_CD As String
            Dim wSEIKYU_DT As String

            ' Last row processed; the DT and FT records are built from it.
            Dim OBJAPPREC As System.Data.DataRow

            Dim MyRecord As structRec

            Dim dr_temp() As System.Data.DataRow

            dr_temp = dsTemp.Tables(0).Select()

            datEnd = Now

            'データレコードの生成
            '-----------------------------------------------------
            ' レコード区切りマーク設定
            '-----------------------------------------------------
            Select Case strIdtLine
                Case "CRLF"
                    objSwriter.NewLine = vbNewLine
                Case "CR"
                    objSwriter.NewLine = vbCr
                Case "LF"
                    objSwriter.NewLine = vbLf
                Case "TAB"
                    objSwriter.NewLine = vbTab
                Case Else
                    ' Any other setting means no line end, so lines run together and only the
                    ' fixed widths separate records.
                    objSwriter.NewLine = ""
            End Select

            'ファイルヘッダーの生成

            wData_ou1 = String.Empty
            wData_ou2 = String.Empty
            ' Starting with YES means a first mixed record causes no flush, since the buffer is
            ' empty at that point anyway.
            wPreOpt = "YES"
            MyRecord = aryCol.Item("FH")
            If MyRecord.strUsage = "YES" Then
                ' The file header is built from the first row; LP_DataCheckProc has ensured that
                ' at least one row exists.
                objConfFH.ConvData(dr_temp(0), wData_ou2)

                'レコード出力処理
                wData_ou1 = LP_WriteRecords(wData_ou1, wData_ou2, MyRecord, wPreOpt)
                wPreOpt = MyRecord.strMixedRec

            End If

            OBJAPPREC = Nothing
            wSEIKYU_CD = String.Empty
            wSEIKYU_DT = String.Empty


            ' Rows with keys A, A, B give FH, DH, HO, DM, MO, DM, MO, DT, DH, HO, DM, MO, DT, FT,
            ' counting only types whose usage is YES.
            For intRp = dr_temp.GetLowerBound(0) To dr_temp.GetUpperBound(0)
                ' On the first row the keys are empty and OBJAPPREC is Nothing, so a group starts
                ' without a preceding DT.
                If Not (wSEIKYU_CD = dr_temp(intRp)("SHH_MSE_CD") And wSEIKYU_DT = dr_temp(intRp)("SHH_TRI_CD")) Then
                    If Not IsNothing(OBJAPPREC) Then
                        MyRecord = aryCol.Item("DT")
                        If MyRecord.strUsage = "YES" Then
                            objConfDT.ConvData(OBJAPPREC, wData_ou2)
                            wData_ou1 = LP_WriteRecords(wData_ou1, wData_ou2, MyRecord, wPreOpt)
                            wPreOpt = MyRecord.strMixedRec
                        End If
                    End If

                    MyRecord = aryCol.Item("DH")
                    If MyRecord.strUsage = "YES" Then
                        objConfDH.ConvData(dr_temp(intRp), wData_ou2)
                        wData_ou1 = LP_WriteRecords(wData_ou1, wData_ou2, MyRecord, wPreOpt)
                        wPreOpt = MyRecord.strMixedRec
                    End If

                    MyRecord = aryCol.Item("HO")
                    If MyRecord.strUsage = "YES" Then
                        objConfHO.ConvData(dr_temp(intRp), wData_ou2)
                        wData_ou1 = LP_WriteRecords(wData_ou1, wData_ou2, MyRecord, wPreOpt)
                        wPreOpt = MyRecord.strMixedRec
                    End If

                End If

                MyRecord = aryCol.Item("DM")
                If MyRecord.strUsage = "YES" Then
                    objConfDM.ConvData(dr_temp(intRp), wData_ou2)
                    wData_ou1 = LP_WriteRecords(wData_ou1, wData_ou2, MyRecord, wPreOpt)
                    wPreOpt = MyRecord.strMixedRec
                End If

                MyRecord = aryCol.Item("MO")
                If MyRecord.strUsage = "YES" Then
                    objConfMO.ConvData(dr_temp(intRp), wData_ou2)
                    wData_ou1 = LP_WriteRecords(wData_ou1, wData_ou2, MyRecord, wPreOpt)
                    wPreOpt = MyRecord.strMixedRec
                End If

                wSEIKYU_CD = dr_temp(intRp)("SHH_MSE_CD")
                wSEIKYU_DT = dr_temp(intRp)("SHH_TRI_CD")
                OBJAPPREC = dr_temp(intRp)

            Next

            ' Closes the last group; OBJAPPREC is the last row, so the file trailer is also built
            ' from it.
            MyRecord = aryCol.Item("DT")
            If MyRecord.strUsage = "YES" Then
                objConfDT.ConvData(OBJAPPREC, wData_ou2)
                wData_ou1 = LP_WriteRecords(wData_ou1, wData_ou2, MyRecord, wPreOpt)
                wPreOpt = MyRecord.strMixedRec
            End If
            MyRecord = aryCol.Item("FT")
            If MyRecord.strUsage = "YES" Then
                ' データ出力 
                objConfFT.ConvData(OBJAPPREC, wData_ou2)
                wData_ou1 = LP_WriteRecords(wData_ou1, wData_ou2, MyRecord, wPreOpt)
                wPreOpt = MyRecord.strMixedRec
            End If

            '----- 残りのデータ出力 ------------------------------------------------
            If Trim(wData_ou1) <> String.Empty Then
                ' Writes whatever LP_WriteRecords still holds, padded to the line width; a buffer
                ' of only spaces is dropped by the Trim test.
                wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
                objSwriter.WriteLine(wData_ou1)
            End If

            objSwriter.Close()
            CreateSndFile = True

        Catch ex As Exception
            ITZ99Z.WriteLog(Me.Text, "CreateSndFile", ex.Message)
            Return False

        End Try

    End Function
#End Region

#Region "ファイルへの書込み"
    ''' <summary>
    ''' Adds one converted record strNew to the pending line strOld and returns the new pending
    ''' line, writing each finished line padded to intBaseLen. The way it combines them depends on
    ''' this record's strMixedRec and strMultiRec and on strOldMixed, the previous record's
    ''' strMixedRec; lengths are measured with LenB.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        Dim intLen As Integer
        Dim wData_ou1 As String

        wData_ou1 = strOld

        ' For a mixed record, the pending line is flushed first if the previous record was not
        ' mixed; otherwise the record is packed when it fits. With intBaseLen 128 and 40 pending,
        ' a 60 record leaves 100 pending; a further 60 would exceed 128, so the 100 are written
        ' padded and the 60 become the pending line.
        If paraStruct.strMixedRec = "YES" Then
            If strOldMixed = "NO" Then
                If wData_ou1 <> String.Empty Then
                    wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
                    objSwriter.WriteLine(wData_ou1)
                    wData_ou1 = String.Empty
                End If
                wData_ou1 = wData_ou1 & strNew
                Return wData_ou1
            End If

            intLen = ITZ99Z.p_ITZ09A.LenB(wData_ou1) + ITZ99Z.p_ITZ09A.LenB(strNew)
            ' A record that alone reaches or exceeds the width while nothing is pending goes to
            ' LABEL1 and is written on its own line.
            If intLen > intBaseLen Then
                If wData_ou1 = String.Empty Then
                    GoTo LABEL1
                Else
                    wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
                    objSwriter.WriteLine(wData_ou1)
                    wData_ou1 = strNew
                    Return wData_ou1
                End If

            ElseIf intLen = intBaseLen Then
                If wData_ou1 = String.Empty Then
                    GoTo LABEL1
                Else
                    wData_ou1 = wData_ou1 & strNew
                    wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
                    objSwriter.WriteLine(wData_ou1)
                    wData_ou1 = String.Empty
                    Return wData_ou1
                End If
            Else
                wData_ou1 = wData_ou1 & strNew
                Return wData_ou1
            End If

' Reached only with nothing pending and strNew at least intBaseLen long; none of the branches
' below changes the buffer in that case, so the record is written alone by the line after them.
LABEL1:
            If paraStruct.strMultiRec = "YES" Then
                If strOldMixed = "NO" Then
                    If wData_ou1 <> String.Empty Then
                        wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
                        objSwriter.WriteLine(wData_ou1)
                        wData_ou1 = String.Empty
                        Return wData_ou1
                    Else
                        wData_ou1 = wData_ou1 & strNew
                    End If
                Else
                    intLen = ITZ99Z.p_ITZ09A.LenB(wData_ou1) + ITZ99Z.p_ITZ09A.LenB(strNew)
                    If intLen > intBaseLen Then
                        If wData_ou1 <> String.Empty Then
                            wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
                            objSwriter.WriteLine(wData_ou1)
                            wData_ou1 = String.Empty
                            Return wData_ou1
                        End If
                    ElseIf intLen = intBaseLen Then
                        If wData_ou1 <> String.Empty Then
                            wData_ou1 = wData_ou1 & strNew
                            wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
                            objSwriter.WriteLine(wData_ou1)
                            wData_ou1 = String.Empty
                            Return wData_ou1
                        End If
                    Else
                        wData_ou1 = wData_ou1 & strNew
                        Return wData_ou1
                    End If
                End If
            End If
            ' Writes the full-width or longer record through RPadB and returns an empty buffer.
            If wData_ou1 = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
        ElseIf paraStruct.strMultiRec = "YES" Then
            intLen = ITZ99Z.p_ITZ09A.LenB(wData_ou1) + ITZ99Z.p_ITZ09A.LenB(strNew)
            ' If the two together are too long, the pending line is written and this record
            ' becomes the new pending line.
            If intLen > intBaseLen Then
                If wData_ou1 = String.Empty Then
                    GoTo LABEL2
                Else
                    wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
                    objSwriter.WriteLine(wData_ou1)
                    wData_ou1 = strNew
                    Return wData_ou1
                End If
            ElseIf intLen = intBaseLen Then
                If wData_ou1 = String.Empty Then
                    GoTo LABEL2
                Else
                    wData_ou1 = wData_ou1 & strNew
                    wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
                    objSwriter.WriteLine(wData_ou1)
                    wData_ou1 = String.Empty
                    Return wData_ou1
                End If
            Else
                wData_ou1 = wData_ou1 & strNew
                Return wData_ou1
            End If
LABEL2:
            ' With nothing pending and a record at least a full line long, it is written on its
            ' own and the empty buffer is returned.
            objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
            Return wData_ou1
        Else
            ' With neither flag YES, any pending line is written first, then this record alone on
            ' its own padded line, so it never shares a line.
            If wData_ou1 <> String.Empty Then
                wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
                objSwriter.WriteLine(wData_ou1)
                wData_ou1 = String.Empty
            End If
            wData_ou1 = wData_ou1 & strNew
            wData_ou1 = ITZ99Z.p_ITZ09A.RPadB(wData_ou1, intBaseLen)
            objSwriter.WriteLine(wData_ou1)
            wData_ou1 = String.Empty
        End If
        Return wData_ou1
    End Function
#End Region

#Region "設定ファイル取得"
    ''' <summary>
    ''' Loads layout configuration strID and fills aryCol plus intBaseLen, intIdtPos, intIdtLen and
    ''' strIdtLine, then creates and prepares the seven converters for the current format. Faults
    ''' show a message (a missing KEY3 shows none) and return False with the converters set to
    ''' Nothing.
    ''' </summary>
    Private Function LP_GetConfigInfo(ByVal strID As String, ByVal strFMT As String)
        Dim intRp As Integer
        Dim objRecords As DataRow()
        Dim intCount As Integer
        Dim strComp As String
        Dim structRecord As structRec
        Dim blnRet As Boolean

        aryCol = Nothing
        ' Rebuilt on each call so that record IDs from an earlier run do not remain.
        aryCol = New SortedList

        If ITZ99Z.p_ITZ09E.GetConfFile(String.Empty, String.Empty, strID) = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", Me.Text)
            blnRet = False
            GoTo LABEL_END
        End If
        ' Sorting by KEY1 then KEY2 puts all rows of one record ID next to each other within a
        ' KEY1 value, which the grouping loop below relies on.
        objRecords = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strID).Select(String.Empty, "KEY1 ASC,KEY2 ASC")

        ' GetUpperBound is -1 for no rows and 0 for one row, so fewer than two rows counts as no
        ' registered data.
        If objRecords.GetUpperBound(0) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", Me.Text)
            blnRet = False
            GoTo LABEL_END
        End If

        strComp = String.Empty
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty

        intCount = 0

        ' Per-record defaults: MULTIREC and MIXEDREC fall back to NO, while an empty usage or
        ' identifier fails the checks below.
        structRecord = New structRec
        structRecord.strIdent = String.Empty
        structRecord.strUsage = String.Empty
        structRecord.strMultiRec = "NO"
        structRecord.strMixedRec = "NO"
        structRecord.intRecLen = 0
        structRecord.strRecID = String.Empty


        For intRp = objRecords.GetLowerBound(0) To objRecords.GetUpperBound(0)

            ' KUBUN, KEY1 and KEY2 must be present on every row; KUBUN is only checked for
            ' presence.
            If IsDBNull(objRecords(intRp).Item("KUBUN")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
            If IsDBNull(objRecords(intRp).Item("KEY1")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
            If IsDBNull(objRecords(intRp).Item("KEY2")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If

            ' FILE rows set the line-level values. Option Strict Off converts VALUE implicitly, so
            ' a non-numeric BASELEN, IDTPOS or IDTLEN throws here instead of reaching the zero
            ' checks; unknown KEY2 values are ignored.
            If objRecords(intRp).Item("KEY1") = "FILE" Then
                Select Case objRecords(intRp).Item("KEY2")
                    Case "BASELEN"
                        intBaseLen = objRecords(intRp).Item("VALUE")
                    Case "IDTPOS"
                        intIdtPos = objRecords(intRp).Item("VALUE")
                    Case "IDTLEN"
                        intIdtLen = objRecords(intRp).Item("VALUE")
                    Case "IDTLINE"
                        strIdtLine = objRecords(intRp).Item("VALUE")
                End Select
            Else

                ' A record row without KEY3 fails without any message.
                If IsDBNull(objRecords(intRp).Item("KEY3")) Then
                    blnRet = False
                    GoTo LABEL_END
                End If

                ' strComp holds the record ID being collected; the first record row sets it.
                If strComp = String.Empty Then
                    strComp = objRecords(intRp).Item("KEY2")
                End If

                ' A new KEY2 finishes the previous record: its usage must be set, and a used
                ' record needs an identifier and, for FIXED, a length before it is stored under
                ' its ID.
                If objRecords(intRp).Item("KEY2") <> strComp Then
                    If structRecord.strUsage = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
                        blnRet = False
                        GoTo LABEL_END
                    End If
                    If structRecord.strUsage = "YES" Then
                        If structRecord.strIdent = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                            blnRet = False
                            GoTo LABEL_END
                        End If
                        If strFormat = "FIXED" And structRecord.intRecLen = 0 Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                            blnRet = False
                            GoTo LABEL_END
                        End If
                    End If
                    ' SortedList.Add throws ArgumentException if the same record ID is stored
                    ' twice; this method catches nothing, so the exception reaches the caller.
                    aryCol.Add(structRecord.strRecID, structRecord)
                    intCount = intCount + 1
                    structRecord = Nothing
                    structRecord = New structRec
                    structRecord.strIdent = String.Empty
                    structRecord.strUsage = String.Empty
                    structRecord.strMultiRec = "NO"
                    structRecord.strMixedRec = "NO"
                    structRecord.intRecLen = 0
                    structRecord.strRecID = String.Empty

                    strComp = objRecords(intRp).Item("KEY2")
                End If

                ' Each row sets the one setting of the current record named by KEY3; later rows
                ' with the same KEY3 overwrite earlier ones.
                structRecord.strRecID = objRecords(intRp).Item("KEY2")
                Select Case objRecords(intRp).Item("KEY3")
                    Case "IDENT" 'レコード識別子
                        If IsDBNull(objRecords(intRp).Item("VALUE")) Then
                            structRecord.strIdent = String.Empty
                        Else
                            structRecord.strIdent = objRecords(intRp).Item("VALUE")
                        End If
                    Case "USAGE"
                        If IsDBNull(objRecords(intRp).Item("VALUE")) Then
                            structRecord.strUsage = String.Empty
                        Else
                            structRecord.strUsage = objRecords(intRp).Item("VALUE")
                        End If
                    Case "MULTIREC"
                        ' A null MULTIREC or MIXEDREC keeps the default NO.
                        If IsDBNull(objRecords(intRp).Item("VALUE")) = False Then
                            structRecord.strMultiRec = objRecords(intRp).Item("VALUE")
                        End If
                    Case "MIXEDREC"
                        If IsDBNull(objRecords(intRp).Item("VALUE")) = False Then
                            structRecord.strMixedRec = objRecords(intRp).Item("VALUE")
                        End If
                    Case "RECLEN"
                        ' A non-numeric length becomes 0, so the missing-length check reports it
                        ' in FIXED format.
                        If Not IsNumeric(objRecords(intRp).Item("VALUE")) Then
                            structRecord.intRecLen = 0
                        Else
                            structRecord.intRecLen = objRecords(intRp).Item("VALUE")
                        End If
                End Select
            End If
        Next   'レコード数分ループ
        ' The last record is not followed by a KEY2 change, so it is checked and stored here; if
        ' there were no record rows at all, its empty usage fails this check.
        If structRecord.strUsage = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
            blnRet = False
            GoTo LABEL_END
        End If
        If structRecord.strUsage = "YES" Then
            If structRecord.strIdent = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
            If strFormat = "FIXED" And structRecord.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
        End If
        aryCol.Add(structRecord.strRecID, structRecord)
        intCount = intCount + 1
        ' Line width and identifier length are required only for FIXED, while the identifier
        ' position is required in both formats.
        If strFormat = "FIXED" And intBaseLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", Me.Text)
            blnRet = False
            GoTo LABEL_END
        End If
        If intIdtPos = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", Me.Text)
            blnRet = False
            GoTo LABEL_END
        End If
        If strFormat = "FIXED" And intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", Me.Text)
            blnRet = False
            GoTo LABEL_END
        End If
        structRecord = Nothing
        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", Me.Text)
            blnRet = False
            GoTo LABEL_END
        Else
            ' Converter layouts are named CSHRL or FSHRL followed by the record ID, chosen by the
            ' CSV radio button.
            If Me.rdoCSV.Checked = True Then
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLFH")
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLDH")
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLHO")
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLDM")
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLMO")
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLDT")
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLFT")
            Else
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLFH")
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLDH")
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLHO")
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLDM")
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLMO")
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLDT")
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLFT")
            End If
        End If
        ' Only record types with usage YES must prepare their layout through GetRecordInf; absent
        ' IDs yield a default structRec and are skipped.
        structRecord = aryCol.Item("FH")
        If structRecord.strUsage = "YES" Then
            If Not objConfFH.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
        End If
        structRecord = aryCol.Item("DH")
        If structRecord.strUsage = "YES" Then
            If Not objConfDH.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
        End If
        structRecord = aryCol.Item("HO")
        If structRecord.strUsage = "YES" Then
            If Not objConfHO.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
        End If
        structRecord = aryCol.Item("DM")
        If structRecord.strUsage = "YES" Then
            If Not objConfDM.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
        End If
        structRecord = aryCol.Item("MO")
        If structRecord.strUsage = "YES" Then
            If Not objConfMO.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
        End If
        structRecord = aryCol.Item("DT")
        If structRecord.strUsage = "YES" Then
            If Not objConfDT.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
        End If
        structRecord = aryCol.Item("FT")
        If structRecord.strUsage = "YES" Then
            If Not objConfFT.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", Me.Text)
                blnRet = False
                GoTo LABEL_END
            End If
        End If

        blnRet = True

' Every failure jumps here with blnRet False, so the converters are cleared and no export runs
' with a partly prepared set.
LABEL_END:
        'エラー時はレコード構成オブジェクトを破棄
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
#End Region

#Region "ファイル参照(ボタン)"
    ''' <summary>
    ''' Opens the save dialog in the folder from the WKPATH system setting, or c:\ when that is
    ''' absent, and copies the chosen path into txtpath; the file itself is opened only on submit.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkpath.Click
        '============================================================================
        '       保存先選択ダイアログ表示
        '============================================================================

        Dim strName As String

        '対象テーブルの抽出
        Dim dr_ConfTbl() As DataRow  'モジュール制御情報テーブル
        With ITZ99Z.p_ITZ09E

            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), dr_ConfTbl) = True Then
                ' The first matching configuration row supplies the folder.
                strName = dr_ConfTbl(0).Item("VALUE")
            Else
                strName = "c:\"
            End If

        End With

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strName, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 preselects all files.
        ctlDlg.FilterIndex = 2
        ' Puts the process's current directory back after the dialog closes.
        ctlDlg.RestoreDirectory = True

        If ctlDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If


    End Sub
    Private Sub lnkpath_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        '============================================================================
        '       保存先選択ダイアログ表示
        '============================================================================

        Dim strName As String

        '対象テーブルの抽出
        Dim dr_ConfTbl() As DataRow  'モジュール制御情報テーブル
        With ITZ99Z.p_ITZ09E

            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), dr_ConfTbl) = True Then
                strName = dr_ConfTbl(0).Item("VALUE")
            Else
                strName = "c:\"
            End If

        End With

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strName, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ctlDlg.FilterIndex = 2
        ctlDlg.RestoreDirectory = True

        If ctlDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If


    End Sub

#End Region

#Region "データファイル作成処理(CSV) "
    ''' <summary>
    ''' Writes the CSV file in the same record order as CreateSndFile, but each record converted by
    ''' ConvDataCSV is written at once as one line, with no packing or padding. Returns True after
    ''' closing the writer, or False after logging any exception under the name CreateSndFile.
    ''' </summary>
    Private Function CreateSndFileCSV()

        Try

            Dim intRp As Integer

            Dim wData_ou1 As String

            Dim wSEIKYU_CD As String
            Dim wSEIKYU_DT As String

            Dim OBJAPPREC As DataRow

            Dim MyRecord As structRec

            Dim dr_temp() As DataRow

            dr_temp = dsTemp.Tables(0).Select()

            datEnd = Now

            'データレコードの生成
            '-----------------------------------------------------
            ' レコード区切りマーク設定
            '-----------------------------------------------------
            Select Case strIdtLine
                Case "CRLF"
                    objSwriter.NewLine = vbNewLine
                Case "CR"
                    objSwriter.NewLine = vbCr
                Case "LF"
                    objSwriter.NewLine = vbLf
                Case "TAB"
                    objSwriter.NewLine = vbTab
                ' Any other value (区切無) leaves the lines with no end, as in the fixed-length export.
                Case Else
                    objSwriter.NewLine = ""
            End Select

            'ファイルヘッダーの生成

            wData_ou1 = String.Empty

            MyRecord = aryCol.Item("FH")
            If MyRecord.strUsage = "YES" Then
                ' Built from the first row, as in the fixed-length export.
                objConfFH.ConvDataCSV(dr_temp(0), wData_ou1)
                objSwriter.WriteLine(wData_ou1)
            End If

            OBJAPPREC = Nothing
            wSEIKYU_CD = String.Empty
            wSEIKYU_DT = String.Empty

            For intRp = dr_temp.GetLowerBound(0) To dr_temp.GetUpperBound(0)
                ' Same grouping test as CreateSndFile: a change of SHH_MSE_CD or SHH_TRI_CD writes
                ' the previous group's DT, then DH and HO for the new group.
                If Not (wSEIKYU_CD = dr_temp(intRp)("SHH_MSE_CD") And wSEIKYU_DT = dr_temp(intRp)("SHH_TRI_CD")) Then
                    If Not IsNothing(OBJAPPREC) Then
                        MyRecord = aryCol.Item("DT")
                        If MyRecord.strUsage = "YES" Then
                            objConfDT.ConvDataCSV(OBJAPPREC, wData_ou1)
                            objSwriter.WriteLine(wData_ou1)
                        End If
                    End If


                    MyRecord = aryCol.Item("DH")
                    If MyRecord.strUsage = "YES" Then
                        objConfDH.ConvDataCSV(dr_temp(intRp), wData_ou1)
                        objSwriter.WriteLine(wData_ou1)
                    End If

                    MyRecord = aryCol.Item("HO")
                    If MyRecord.strUsage = "YES" Then
                        objConfHO.ConvDataCSV(dr_temp(intRp), wData_ou1)
                        objSwriter.WriteLine(wData_ou1)
                    End If

                End If

                MyRecord = aryCol.Item("DM")

                If MyRecord.strUsage = "YES" Then
                    objConfDM.ConvDataCSV(dr_temp(intRp), wData_ou1)
                    objSwriter.WriteLine(wData_ou1)
                End If

                MyRecord = aryCol.Item("MO")
                If MyRecord.strUsage = "YES" Then
                    objConfMO.ConvDataCSV(dr_temp(intRp), wData_ou1)
                    objSwriter.WriteLine(wData_ou1)
                End If

                wSEIKYU_CD = dr_temp(intRp)("SHH_MSE_CD")
                wSEIKYU_DT = dr_temp(intRp)("SHH_TRI_CD")
                OBJAPPREC = dr_temp(intRp)
            Next

            ' The last row supplies both the final DT and the FT.
            MyRecord = aryCol.Item("DT")
            If MyRecord.strUsage = "YES" Then
                objConfDT.ConvDataCSV(OBJAPPREC, wData_ou1)
                objSwriter.WriteLine(wData_ou1)
            End If
            MyRecord = aryCol.Item("FT")
            If MyRecord.strUsage = "YES" Then
                objConfFT.ConvDataCSV(OBJAPPREC, wData_ou1)
                objSwriter.WriteLine(wData_ou1)
            End If

            '----- 出力終了 ------------------------------------------------

            objSwriter.Close()

            '処理終了を返す
            Return True


        Catch ex As Exception
            ITZ99Z.WriteLog(Me.Text, "CreateSndFile", ex.Message)
            Return False

        End Try

    End Function
#End Region
#Region "エラーコントロールリリース"
    ''' <summary>
    ''' Clears the error marks on the three controls that the submit handler can flag, before it
    ''' validates again.
    ''' </summary>
    Private Sub LPsubReleaseAllError()
        'エラーフラグのクリア
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboMse)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(CboKikan)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)
    End Sub
#End Region

#Region "SQL文字列"
    'SQL文字列リテラル用に単一引用符をエスケープする
    Private Function LP_SqlStr(ByVal strValue As String) As String
        ' Concatenating with an empty string turns Nothing into an empty string before the quotes
        ' are doubled, so ab'c becomes ab''c.
        Return (strValue & "").Replace("'", "''")
    End Function
#End Region


End Class
