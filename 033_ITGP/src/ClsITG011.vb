' Shows two read-only history lists for a chosen date range: processing history from table ITCOPH
' in grdSyori and communication history from table ITCCMH in grdTusin. On load it reads the "ITGP"
' configuration through the control object's p_ITZ09E, applies form properties, sets both date
' pickers to the current date and installs grid table styles. The toolbar search button runs
' LPSetData, which queries both tables through the shared p_ITZ09D reader, copies each record into
' a new in-memory DataTable with a running row number, and binds those tables to the grids. The
' style mapping names must match the DataTable and column names built in LPSetData, so renaming
' one side requires renaming the other. Closing the form clears the sub-configuration tables held
' on the shared control object.
Partial Public Class ClsITG011

    '親クラスオブジェクト
    Dim objITZ99Z As ITZP.ClsITZ99Z  'プログラムコントロールクラス
    Dim objITZ09D As ITZP.ClsITZ09D  'データベースアクセスクラス
    ''' <summary>
    ''' Current date and time as a "yyyy/MM/dd HH:mm:ss"-style string, built once in OnLoad and then
    ''' converted with CDate to seed both date pickers.
    ''' </summary>
    Dim strNow As String             '現在の日付・時間

    ''' <summary>
    ''' Keeps the caller's control object, which this form uses for configuration, date conversion
    ''' and database access.
    ''' </summary>
    Public Sub New(ByRef objArg As ITZP.ClsITZ99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '親クラスオブジェクト
        Me.objITZ99Z = objArg
    End Sub

    ''' <summary>
    ''' Builds its own control object when none is passed in, so the form can still be created
    ''' without a caller-supplied instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '親クラスオブジェクト
        Me.objITZ99Z = New ITZP.ClsITZ99Z(False)
    End Sub

    'フォームロード
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        'コントロール基本情報取得
        Dim objITZ09E As ITZP.ClsITZ09E = objITZ99Z.p_ITZ09E
        ' If the "ITGP" configuration can't be read, the rest of the load is skipped: the pickers
        ' keep their defaults and neither grid gets its table style.
        If objITZ09E.GetConfFile("ITGP") = False Then
            Return
        End If

        'フォームプロパティ設定
        objITZ09E.SetFrmProp(Me.Name, Me, objITZ09E.p_dsSubConf.Tables(0))

        'フレームワーククラス
        objITZ09E = Nothing

        'フォーム再表示
        Me.Refresh()

        ' When the year formats to fewer than four characters, the two-digit "yyMMdd" form is
        ' converted through GetSeireki using the configuration table and slashed by EditDateSrash,
        ' with the time appended; otherwise the four-digit form is used directly.
        If Format(Date.Now, "yyyy").Length < 4 Then
            strNow = objITZ99Z.p_ITZ09B.EditDateSrash(objITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), objITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")    '現在の日付・時間
        End If

        ' CustomFormat only takes effect once Format is set to Custom just below; both pickers
        ' then show the date without the time.
        dtpDateStart.CustomFormat = "yyyy/MM/dd"
        dtpDateEnd.CustomFormat = "yyyy/MM/dd"

        dtpDateStart.Format = DateTimePickerFormat.Custom
        dtpDateEnd.Format = DateTimePickerFormat.Custom

        dtpDateStart.Text = ""
        ' The time part of strNow is carried into Value, but LPSetData keeps only the first 10
        ' characters, so it never reaches the queries.
        dtpDateStart.Value = CDate(strNow)
        dtpDateEnd.Value = CDate(strNow)


        ' The history tabs stay disabled until the first search; LPSetData enables them.
        ctlRireki.Enabled = False

        'グリッドプロパティーセット
        Call LPSetProperty_S()
        ' Both styles are keyed by table name, so they apply to whatever LPSetData later binds
        ' under "ITCOPH" and "ITCCMH".
        Call LPSetProperty_T()

    End Sub

    'フォームクロージング
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    'フォームクローズ
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'オプション情報データセットを削除
        objITZ99Z.p_ITZ09E.p_dsSubConf.Tables.Clear()

    End Sub

    '処理履歴グリッドプロパティー設定
    Private Sub LPSetProperty_S()

        'グリッドテーブルスタイル情報
        Dim styGrid As New DataGridTableStyle

        ' SetDataBinding picks this style only because the name equals the TableName given to the
        ' processing DataTable in LPSetData.
        styGrid.MappingName = "ITCOPH"
        styGrid.AlternatingBackColor = Color.Lavender
        styGrid.BackColor = Color.White
        styGrid.GridLineColor = Color.White
        styGrid.ForeColor = Color.MidnightBlue
        styGrid.HeaderBackColor = Color.MidnightBlue
        styGrid.HeaderForeColor = Color.White
        styGrid.LinkColor = Color.Teal
        styGrid.SelectionBackColor = Color.CadetBlue
        styGrid.SelectionForeColor = Color.White

        'カラムスタイル情報
        Dim tsNo As New DataGridTextBoxColumn       'No
        Dim tsOPH_ADD_DT As New DataGridTextBoxColumn   '登録日付
        Dim tsOPH_ADD_TM As New DataGridTextBoxColumn   '登録時間
        Dim tsOPH_SYA_NM As New DataGridTextBoxColumn   '社名
        Dim tsOPH_TRI_NM As New DataGridTextBoxColumn   '取引先名
        Dim tsOPH_OP_NM As New DataGridTextBoxColumn    '処理名
        Dim tsOPH_OP_MSG As New DataGridTextBoxColumn   'メッセージ

        '画面項目とデータセットのマッピング
        tsNo.MappingName = "NO"
        ' Each MappingName must equal a DataColumn name in the bound table; a column style whose
        ' name matches nothing is not shown.
        tsOPH_ADD_DT.MappingName = "OPH_ADD_DT"
        tsOPH_ADD_TM.MappingName = "OPH_ADD_TM"
        tsOPH_SYA_NM.MappingName = "OPH_SYA_NM"
        tsOPH_TRI_NM.MappingName = "OPH_TRI_NM"
        tsOPH_OP_NM.MappingName = "OPH_OP_NM"
        tsOPH_OP_MSG.MappingName = "OPH_OP_MSG"

        'ラベル設定
        tsNo.HeaderText = "No"
        tsOPH_ADD_DT.HeaderText = "処理日"
        tsOPH_ADD_TM.HeaderText = "処理時間"
        tsOPH_SYA_NM.HeaderText = "社名"
        tsOPH_TRI_NM.HeaderText = "取引先名"
        tsOPH_OP_NM.HeaderText = "処理名"
        tsOPH_OP_MSG.HeaderText = "メッセージ"

        '幅指定
        tsNo.Width = 30
        tsOPH_ADD_DT.Width = 100
        tsOPH_ADD_TM.Width = 100
        tsOPH_SYA_NM.Width = 150
        tsOPH_TRI_NM.Width = 150
        tsOPH_OP_NM.Width = 150
        tsOPH_OP_MSG.Width = 200

        '列スタイル登録
        With styGrid.GridColumnStyles
            ' The order of these Add calls sets the left-to-right column order on screen.
            .Add(tsNo)
            .Add(tsOPH_ADD_DT)
            .Add(tsOPH_ADD_TM)
            .Add(tsOPH_SYA_NM)
            .Add(tsOPH_TRI_NM)
            .Add(tsOPH_OP_NM)
            .Add(tsOPH_OP_MSG)
        End With


        '列スタイルを表に関連付ける
        grdSyori.TableStyles.Add(styGrid)

        ' The style was already added to the grid by reference, so setting ReadOnly afterwards
        ' still applies to the registered style.
        styGrid.ReadOnly = True


    End Sub

    '通信履歴グリッドプロパティー設定
    Private Sub LPSetProperty_T()

        'グリッドテーブルスタイル情報
        Dim styGrid As New DataGridTableStyle

        ' Must equal the TableName of the communication DataTable built in LPSetData.
        styGrid.MappingName = "ITCCMH"
        styGrid.AlternatingBackColor = Color.Lavender
        styGrid.BackColor = Color.White
        styGrid.GridLineColor = Color.White
        styGrid.ForeColor = Color.MidnightBlue
        styGrid.HeaderBackColor = Color.MidnightBlue
        styGrid.HeaderForeColor = Color.White
        styGrid.LinkColor = Color.Teal
        styGrid.SelectionBackColor = Color.CadetBlue
        styGrid.SelectionForeColor = Color.White

        'カラムスタイル情報
        Dim tsNo As New DataGridTextBoxColumn       'No
        Dim tsCMH_CMH_NO As New DataGridTextBoxColumn     '通信管理No
        Dim tsCMH_ADD_DT As New DataGridTextBoxColumn   '登録日付
        Dim tsCMH_STT_DT As New DataGridTextBoxColumn   '処理開始時間
        Dim tsCMH_END_DT As New DataGridTextBoxColumn   '処理終了時間
        Dim tsCMH_SYA_NM As New DataGridTextBoxColumn   '社名
        Dim tsCMH_TRI_NM As New DataGridTextBoxColumn   '取引先名
        Dim tsCMH_CMP_CD As New DataGridTextBoxColumn   '完了コード
        Dim tsCMH_SR_CNT As New DataGridTextBoxColumn   '送受信件数
        Dim tsCMH_SR_KBN As New DataGridTextBoxColumn   '処理区分

        '画面項目とデータセットのマッピング
        tsNo.MappingName = "NO"
        tsCMH_CMH_NO.MappingName = "CMH_CMH_NO"
        tsCMH_ADD_DT.MappingName = "CMH_ADD_DT"
        ' These map to the in-memory column names CMH_STT_TM and CMH_END_TM, not to the reader
        ' field names.
        tsCMH_STT_DT.MappingName = "CMH_STT_TM"
        tsCMH_END_DT.MappingName = "CMH_END_TM"
        tsCMH_SYA_NM.MappingName = "CMH_SYA_NM"
        tsCMH_TRI_NM.MappingName = "CMH_TRI_NM"
        tsCMH_CMP_CD.MappingName = "CMH_CMP_CD"
        tsCMH_SR_CNT.MappingName = "CMH_SR_CNT"
        tsCMH_SR_KBN.MappingName = "CMH_SR_KBN"

        'ラベル設定
        tsNo.HeaderText = "No"
        tsCMH_CMH_NO.HeaderText = "送受信管理番号"
        tsCMH_ADD_DT.HeaderText = "処理日"
        tsCMH_STT_DT.HeaderText = "処理開始時間"
        tsCMH_END_DT.HeaderText = "処理終了時間"
        tsCMH_SYA_NM.HeaderText = "社名"
        tsCMH_TRI_NM.HeaderText = "取引先名"
        tsCMH_CMP_CD.HeaderText = "完了コード"
        tsCMH_SR_CNT.HeaderText = "送受信件数"
        tsCMH_SR_KBN.HeaderText = "処理区分"

        '幅指定
        tsNo.Width = 30
        tsCMH_CMH_NO.Width = 100
        tsCMH_ADD_DT.Width = 100
        tsCMH_STT_DT.Width = 100
        tsCMH_END_DT.Width = 100
        tsCMH_SYA_NM.Width = 150
        tsCMH_TRI_NM.Width = 150
        tsCMH_CMP_CD.Width = 100
        tsCMH_SR_CNT.Width = 100
        tsCMH_SR_KBN.Width = 100

        '列スタイル登録
        With styGrid.GridColumnStyles
            ' Column order on screen follows this Add order.
            .Add(tsNo)
            .Add(tsCMH_CMH_NO)
            .Add(tsCMH_ADD_DT)
            .Add(tsCMH_STT_DT)
            .Add(tsCMH_END_DT)
            .Add(tsCMH_SYA_NM)
            .Add(tsCMH_TRI_NM)
            .Add(tsCMH_CMP_CD)
            .Add(tsCMH_SR_CNT)
            .Add(tsCMH_SR_KBN)
        End With


        '列スタイルを表に関連付ける
        grdTusin.TableStyles.Add(styGrid)

        styGrid.ReadOnly = True


    End Sub

    'データ表示
    Private Sub LPSetData()
        ' A new DataSet is built on each search, so rebinding replaces the previous results rather
        ' than appending to them.
        Dim dsWK As New DataSet("dsWK")
        ctlRireki.Enabled = True
        Dim strSQL As String
        ' Formatting and then taking characters 1 to 10 keeps only the "yyyy/MM/dd" part, which is
        ' compared as text in the query.
        Dim StartDt As String = Mid(Format(dtpDateStart.Value, "yyyy/MM/dd HH:mm:ss"), 1, 10)
        Dim EndDt As String = Mid(Format(dtpDateEnd.Value, "yyyy/MM/dd HH:mm:ss"), 1, 10)
        Dim intRow As Integer
        Dim strOPH_ADD_DT As String
        Dim strOPH_STT_TM As String
        Dim strCMH_ADD_DT As String
        Dim strOPH_END_TM As String
        Dim strCMH_SR_KBN As String

        '-----------------------------------------------------------
        '処理履歴表
        '-----------------------------------------------------------
        'データ表示用データテーブル作成
        Dim dtITCOPH As New DataTable   '処理履歴ヘッダー
        dtITCOPH.TableName = "ITCOPH"
        Dim dcNO As New DataColumn          'No
        Dim dcOPH_ADD_DT As New DataColumn      '処理日付
        Dim dcOPH_ADD_TM As New DataColumn      '処理時間
        Dim dcOPH_SYA_NM As New DataColumn      '社名
        Dim dcOPH_TRI_NM As New DataColumn      '取引先名
        Dim dcOPH_OP_NM As New DataColumn       '処理名
        Dim dcOPH_OP_MSG As New DataColumn      'メッセージ

        ' NO is Int32, so the grid orders row numbers numerically rather than as text.
        dcNO.DataType = System.Type.GetType("System.Int32")
        dcNO.ColumnName = "NO"
        dtITCOPH.Columns.Add(dcNO)

        dcOPH_ADD_DT.DataType = System.Type.GetType("System.String")
        dcOPH_ADD_DT.ColumnName = "OPH_ADD_DT"
        dtITCOPH.Columns.Add(dcOPH_ADD_DT)

        dcOPH_ADD_TM.DataType = System.Type.GetType("System.String")
        dcOPH_ADD_TM.ColumnName = "OPH_ADD_TM"
        dtITCOPH.Columns.Add(dcOPH_ADD_TM)

        dcOPH_SYA_NM.DataType = System.Type.GetType("System.String")
        dcOPH_SYA_NM.ColumnName = "OPH_SYA_NM"
        dtITCOPH.Columns.Add(dcOPH_SYA_NM)

        dcOPH_TRI_NM.DataType = System.Type.GetType("System.String")
        dcOPH_TRI_NM.ColumnName = "OPH_TRI_NM"
        dtITCOPH.Columns.Add(dcOPH_TRI_NM)

        dcOPH_OP_NM.DataType = System.Type.GetType("System.String")
        dcOPH_OP_NM.ColumnName = "OPH_OP_NM"
        dtITCOPH.Columns.Add(dcOPH_OP_NM)

        dcOPH_OP_MSG.DataType = System.Type.GetType("System.String")
        dcOPH_OP_MSG.ColumnName = "OPH_OP_MSG"
        dtITCOPH.Columns.Add(dcOPH_OP_MSG)

        'SQL文組み立て
        strSQL = " select * "
        strSQL &= " from ITCOPH "
        ' Both sides are zero-padded "yyyy/MM/dd" strings, so a text BETWEEN matches date order
        ' and includes both end days whatever the time; a start date after the end date matches
        ' nothing and takes the empty-result path.
        strSQL &= " where FORMAT(OPH_ADD_DT,'YYYY/MM/dd') BETWEEN '" & StartDt & "' AND '" & EndDt & "'"

        'SQL実行
        With objITZ99Z.p_ITZ09D
            ' The reader lives on the shared p_ITZ09D object and is reused by the second query, so
            ' it is closed on both branches before the code continues.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                '１件取得
                intRow = 0
                ' intRow counts the records read and also serves as the displayed No, starting at
                ' 1.
                Do While .p_oleRdr.Read()

                    '行番号
                    intRow += 1

                    '処理日付
                    If Format(.p_oleRdr("OPH_ADD_DT"), "yyyy").Length < 4 Then
                        ' Same short-year conversion as in OnLoad, applied to each record's stored
                        ' date.
                        strOPH_ADD_DT = objITZ99Z.p_ITZ09B.EditDateSrash(objITZ99Z.p_ITZ09B.GetSeireki(Format(.p_oleRdr("OPH_ADD_DT"), "yyMMdd"), objITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
                    Else
                        strOPH_ADD_DT = Microsoft.VisualBasic.Left(Format(.GetDate(.p_oleRdr, "OPH_ADD_DT"), "yyyy/MM/dd HH:mm:ss"), 10)
                    End If
                    ' Date and time shown for a processing record both come from the single
                    ' OPH_ADD_DT field.
                    strOPH_STT_TM = Format(.p_oleRdr("OPH_ADD_DT"), "HH:mm:ss")

                    '処理名・取引先
                    Dim NewRow1 As DataRow = dtITCOPH.NewRow()
                    NewRow1("NO") = intRow
                    NewRow1("OPH_ADD_DT") = strOPH_ADD_DT
                    NewRow1("OPH_ADD_TM") = strOPH_STT_TM
                    NewRow1("OPH_SYA_NM") = .GetString(.p_oleRdr, "OPH_SYA_NM")
                    NewRow1("OPH_TRI_NM") = .GetString(.p_oleRdr, "OPH_TRI_NM")
                    NewRow1("OPH_OP_NM") = .GetString(.p_oleRdr, "OPH_OP_NM")
                    NewRow1("OPH_OP_MSG") = .GetString(.p_oleRdr, "OPH_OP_MSG")
                    dtITCOPH.Rows.Add(NewRow1)

                Loop

                'レコード閉じる
                .p_oleRdr.Close()
            Else
                'レコード閉じる
                .p_oleRdr.Close()
                ' On a failed read neither grid is rebound, so the previous results stay visible
                ' and the communication query is not run.
                MsgBox("読込失敗：処理履歴")
                Exit Sub
            End If
        End With

        dsWK.Tables.Add(dtITCOPH)

        'データグリッドを表示
        grdSyori.SetDataBinding(dsWK, "ITCOPH")

        ' With no records the headers are hidden; the message appears only when the processing tab
        ' (index 0) is selected, otherwise the empty grid is shown silently.
        If intRow = 0 Then
            grdSyori.ColumnHeadersVisible = False

            If ctlRireki.SelectedIndex = 0 Then
                MsgBox("処理履歴：該当データがありません", MsgBoxStyle.Exclamation)
            End If
        Else
            grdSyori.ColumnHeadersVisible = True
        End If

        '-----------------------------------------------------------
        '通信履歴表
        '-----------------------------------------------------------
        'データ表示用データテーブル生成
        Dim dtITCCMH As New DataTable   '通信履歴ヘッダー
        dtITCCMH.TableName = "ITCCMH"
        Dim dcNO2 As New DataColumn          'No
        Dim dcCMH_CMH_NO As New DataColumn   '通信管理No
        Dim dcCMH_ADD_DT As New DataColumn   '処理日付
        Dim dcCMH_STT_TM As New DataColumn   '処理開始時間
        Dim dcCMH_END_TM As New DataColumn   '処理完了時間
        Dim dcCMH_SYA_NM As New DataColumn   '社名
        Dim dcCMH_TRI_NM As New DataColumn   '取引先名
        Dim dcCMH_CMP_CD As New DataColumn   '完了コード
        Dim dcCMH_SR_CNT As New DataColumn   '送受信件数
        Dim dcCMH_SR_KBN As New DataColumn   '送受信区分

        dcNO2.DataType = System.Type.GetType("System.Int32")
        dcNO2.ColumnName = "NO"
        dtITCCMH.Columns.Add(dcNO2)

        ' Int32 to match the GetInt read used when filling each row.
        dcCMH_CMH_NO.DataType = System.Type.GetType("System.Int32")
        dcCMH_CMH_NO.ColumnName = "CMH_CMH_NO"
        dtITCCMH.Columns.Add(dcCMH_CMH_NO)

        dcCMH_ADD_DT.DataType = System.Type.GetType("System.String")
        dcCMH_ADD_DT.ColumnName = "CMH_ADD_DT"
        dtITCCMH.Columns.Add(dcCMH_ADD_DT)

        dcCMH_STT_TM.DataType = System.Type.GetType("System.String")
        dcCMH_STT_TM.ColumnName = "CMH_STT_TM"
        dtITCCMH.Columns.Add(dcCMH_STT_TM)

        dcCMH_END_TM.DataType = System.Type.GetType("System.String")
        dcCMH_END_TM.ColumnName = "CMH_END_TM"
        dtITCCMH.Columns.Add(dcCMH_END_TM)

        dcCMH_SYA_NM.DataType = System.Type.GetType("System.String")
        dcCMH_SYA_NM.ColumnName = "CMH_SYA_NM"
        dtITCCMH.Columns.Add(dcCMH_SYA_NM)

        dcCMH_TRI_NM.DataType = System.Type.GetType("System.String")
        dcCMH_TRI_NM.ColumnName = "CMH_TRI_NM"
        dtITCCMH.Columns.Add(dcCMH_TRI_NM)

        dcCMH_CMP_CD.DataType = System.Type.GetType("System.String")
        dcCMH_CMP_CD.ColumnName = "CMH_CMP_CD"
        dtITCCMH.Columns.Add(dcCMH_CMP_CD)

        dcCMH_SR_CNT.DataType = System.Type.GetType("System.String")
        dcCMH_SR_CNT.ColumnName = "CMH_SR_CNT"
        dtITCCMH.Columns.Add(dcCMH_SR_CNT)

        dcCMH_SR_KBN.DataType = System.Type.GetType("System.String")
        dcCMH_SR_KBN.ColumnName = "CMH_SR_KBN"
        dtITCCMH.Columns.Add(dcCMH_SR_KBN)

        'SQL文組み立て
        strSQL = " select * "
        strSQL &= " from ITCCMH "
        ' Same inclusive text date comparison as the processing query, on CMH_ADD_DT.
        strSQL &= " where FORMAT(CMH_ADD_DT, 'YYYY/MM/dd') BETWEEN '" & StartDt & "' AND '" & EndDt & "'"

        'SQL実行
        With objITZ99Z.p_ITZ09D
            ' Reopens the shared reader that the processing query closed above.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                '１件取得
                intRow = 0
                Do While .p_oleRdr.Read()

                    '行番号
                    intRow += 1

                    '処理日付
                    If Format(.p_oleRdr("CMH_ADD_DT"), "yyyy").Length < 4 Then
                        strCMH_ADD_DT = objITZ99Z.p_ITZ09B.EditDateSrash(objITZ99Z.p_ITZ09B.GetSeireki(Format(.p_oleRdr("CMH_ADD_DT"), "yyMMdd"), objITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
                    Else
                        strCMH_ADD_DT = Microsoft.VisualBasic.Left(Format(.GetDate(.p_oleRdr, "CMH_ADD_DT"), "yyyy/MM/dd HH:mm:ss"), 10)
                    End If
                    ' Start and end times come from the CMH_STT_DT and CMH_END_DT fields and go
                    ' into the CMH_STT_TM and CMH_END_TM columns; strOPH_STT_TM is reused here as
                    ' a scratch variable.
                    strOPH_STT_TM = Format(.p_oleRdr("CMH_STT_DT"), "HH:mm:ss")
                    strOPH_END_TM = Format(.p_oleRdr("CMH_END_DT"), "HH:mm:ss")
                    ' Direction label: CMH_SR_KBN equal to 1 means receive, any other number means
                    ' send, and a non-zero CMH_RER_FLG turns either into its repeat form; for
                    ' example KBN 1 with flag 1 gives "再受", and KBN 2 with flag 0 gives "送信".
                    Try
                        ' The string is compared to a number through late conversion, so a value
                        ' that can't convert raises an exception, which the Catch turns into an
                        ' empty label instead of aborting the search.
                        If .GetString(.p_oleRdr, "CMH_SR_KBN") = 1 Then
                            If .GetString(.p_oleRdr, "CMH_RER_FLG") = 0 Then
                                strCMH_SR_KBN = "受信"
                            Else
                                strCMH_SR_KBN = "再受"
                            End If
                        Else
                            If .GetString(.p_oleRdr, "CMH_RER_FLG") = 0 Then
                                strCMH_SR_KBN = "送信"
                            Else
                                strCMH_SR_KBN = "再送"
                            End If
                        End If
                    Catch
                        strCMH_SR_KBN = ""
                    End Try

                    '通信日付・時間・取引先・完了コード・送受信件数
                    Dim NewRow2 As DataRow = dtITCCMH.NewRow()
                    NewRow2("NO") = intRow
                    ' The management number is read with GetInt to fill the Int32 column.
                    NewRow2("CMH_CMH_NO") = .GetInt(.p_oleRdr, "CMH_CMH_NO")
                    NewRow2("CMH_ADD_DT") = strCMH_ADD_DT
                    NewRow2("CMH_STT_TM") = strOPH_STT_TM
                    NewRow2("CMH_END_TM") = strOPH_END_TM
                    NewRow2("CMH_SYA_NM") = .GetString(.p_oleRdr, "CMH_SYA_NM")
                    NewRow2("CMH_TRI_NM") = .GetString(.p_oleRdr, "CMH_TRI_NM")
                    ' The count is stored as text, so the grid does not treat it as a number.
                    NewRow2("CMH_SR_CNT") = .GetString(.p_oleRdr, "CMH_SR_CNT")
                    NewRow2("CMH_CMP_CD") = .GetString(.p_oleRdr, "CMH_CMP_CD")
                    NewRow2("CMH_SR_KBN") = strCMH_SR_KBN
                    dtITCCMH.Rows.Add(NewRow2)

                Loop

                'レコード閉じる
                .p_oleRdr.Close()
            Else
                'レコード閉じる
                .p_oleRdr.Close()
                ' Here the processing grid already shows the new results, but the communication
                ' grid keeps its previous binding.
                MsgBox("読込失敗：通信履歴")
                Exit Sub
            End If
        End With

        dsWK.Tables.Add(dtITCCMH)

        'データグリッドを表示
        grdTusin.SetDataBinding(dsWK, "ITCCMH")

        ' Mirrors the processing case, with the message shown only when the communication tab
        ' (index 1) is selected.
        If intRow = 0 Then
            grdTusin.ColumnHeadersVisible = False

            If ctlRireki.SelectedIndex = 1 Then
                MsgBox("通信履歴：該当データがありません", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            grdTusin.ColumnHeadersVisible = True
        End If
    End Sub

#Region " イベント処理 "

    'ツールバーボタンクリック
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim intIndex As Integer

        '選択されたツールバーのボタン番号を取得
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                ' Only button index 0 (search) does anything; any other button index on this
                ' toolbar falls through with no effect.
                intIndex = ctlToolBar.Buttons.IndexOf(e.Button)
                Select Case intIndex
                    Case 0  '検索
                        Call LPSetData()

                End Select
        End Select
    End Sub

#End Region

End Class
