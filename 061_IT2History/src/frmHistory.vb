' Shows processing, communication and input/output history in three read-only DataGrids, each
' filtered by the date range picked on the form. A constructor stores the query control, chain
' code, XML folder and display mode. OnLoad then builds one table style per grid and loads a
' data-ID-to-name map from an XML file into g_dataIDHash. Last, it calls LPSetData, which queries
' each history table for the date range (and for the chain code when Mode is nonzero), copies the
' rows newest first into new DataTables with display text, and binds them. The search toolbar
' button reruns LPSetData, and the exit toolbar closes the form.
Imports ZenmeRa
Imports TelteVik
Imports WeldeVio

''' <summary>
''' Each of grdSyori, grdTusin and grdInOut gets one table style whose MappingName equals the
''' TableName of the DataTable later bound to it; the two names must stay equal or the style is not
''' applied.
''' </summary>
Public Class frmHistory

    ''' <summary>
    ''' LPSetData runs all three queries through this object: OpenDataSet fills a DataSet from an
    ''' SQL string and returns False on failure, with the reason in ERR_MSG.
    ''' </summary>
    Private HISTORY_DBCTL As clsdbctl
    ''' <summary>
    ''' Zero means no chain filter; any other value adds an equality test on the chain code column
    ''' to each of the three queries.
    ''' </summary>
    Private Mode As Integer

    ''' <summary>
    ''' Only the designer components are created; no field is assigned here.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Only the engine control is stored; the query control, chain code and XML folder stay unset.
    ''' </summary>
    Public Sub New(ByRef paraDBE As clsDBEngineCtl)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        dbeCtl = paraDBE
    End Sub
    ''' <summary>
    ''' Takes the query control from the engine named "HISTORY" rather than from the caller; Mode
    ''' keeps its default 0, so the queries are not filtered by chain code.
    ''' </summary>
    Public Sub New(ByRef paraDBE As clsDBEngineCtl, _
                   ByVal paraChainCode As String, _
                   ByVal strXmlPath As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        dbeCtl = paraDBE
        ChainCode = paraChainCode
        ' The engine is started before its control object is fetched on the next line.
        paraDBE.getEngine("HISTORY").engineStart(True)
        HISTORY_DBCTL = paraDBE.getEngine("HISTORY").getDBctl()
        ' Folder that readDataID combines with DataIDXml.
        strXmlDir = strXmlPath
    End Sub
    ''' <summary>
    ''' OnLoad needs HISTORY_DBCTL for the queries and strXmlDir for the data-ID file. This overload
    ''' and the three-argument one set them; only this one sets Mode.
    ''' </summary>
    Public Sub New(ByRef paraDBE As clsDBEngineCtl, _
                    ByRef paraDBctl As clsdbctl, _
                    ByVal paraChainCode As String, _
                    ByVal paraXmlPath As String, _
                   Optional ByVal DispMode As Integer = 0)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        dbeCtl = paraDBE
        ChainCode = paraChainCode
        ' The caller hands in the query control directly, so no engine is started here.
        HISTORY_DBCTL = paraDBctl
        ' DispMode defaults to 0, which leaves the chain filter off.
        Mode = DispMode
        strXmlDir = paraXmlPath
    End Sub

    ''' <summary>
    ''' Each constant serves as the DataTable name built in LPSetData, the table-style MappingName,
    ''' and the table name passed to OpenDataSet; its text also equals the table named in the
    ''' matching SQL.
    ''' </summary>
    Private Const c_PROC_HISTORY As String = "PROC_HISTORY"
    Private Const c_COMMUNICATION_HISTORY As String = "COMMUNICATION_HISTORY"
    Private Const c_INOUT_HISTORY As String = "INOUT_HISTORY"

    Private dbeCtl As clsDBEngineCtl
    ''' <summary>
    ''' Compared with the chain code column of each history table when Mode is nonzero.
    ''' </summary>
    Private ChainCode As String
    Private strXmlDir As String
    ''' <summary>
    ''' File name only; readDataID joins it to strXmlDir.
    ''' </summary>
    Dim DataIDXml As String = "IT2System.xml"
    ''' <summary>
    ''' Element names in the data-ID XML: the repeated row element, its key and its display text.
    ''' </summary>
    Private Const c_SYSTEM_DATA_ID As String = "SYSTEM_DATA_ID"
    Private Const c_DATA_ID As String = "DATA_ID"
    Private Const c_VALUE As String = "VALUE"
    ''' <summary>
    ''' Maps DATA_ID text to display text; it is filled once in OnLoad and read by DataID2DataName
    ''' for each communication and input/output row.
    ''' </summary>
    Private g_dataIDHash As Hashtable

    ''' <summary>
    ''' Order matters here: the table styles are added before any binding, and g_dataIDHash is
    ''' loaded before LPSetData because DataID2DataName reads it. An exception from readDataID is
    ''' not caught here and leaves the grids unbound.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Me.Refresh()

        dtpDateStart.CustomFormat = "yyyy/MM/dd"
        dtpDateEnd.CustomFormat = "yyyy/MM/dd"
        dtpDateStart.Format = DateTimePickerFormat.Custom
        dtpDateEnd.Format = DateTimePickerFormat.Custom
        ' Both pickers start at the current date, so the first search covers today only.
        dtpDateStart.Value = Now
        dtpDateEnd.Value = Now

        'プロパティの設定
        Call LPSetProperty_ProcHistory()
        Call LPSetProperty_CommunicationHistory()
        Call LPSetProperty_InOutHistory()

        g_dataIDHash = readDataID()
        '画面へのデータバインド処理
        Call LPSetData()

    End Sub

    ''' <summary>
    ''' Builds the style for the processing-history grid. Only the five listed columns are shown, so
    ''' OPH_ADD_TM in the bound table stays hidden. Any failure is rethrown as a new exception with
    ''' the method name put before the message.
    ''' </summary>
    Private Sub LPSetProperty_ProcHistory()

        Try
            Dim cTSProc As New DataGridTableStyle
            '処理履歴項目
            With cTSProc
                .MappingName = c_PROC_HISTORY
                .AlternatingBackColor = Color.Lavender
                .BackColor = Color.White
                .GridLineColor = Color.White
                .ForeColor = Color.MidnightBlue
                .HeaderBackColor = Color.MidnightBlue
                .HeaderForeColor = Color.White
                .LinkColor = Color.Teal
                .SelectionBackColor = Color.CadetBlue
                .SelectionForeColor = Color.White
            End With

            Dim txtNo As New DataGridTextBoxColumn
            Dim txtOPH_ADD_DT As New DataGridTextBoxColumn
            Dim txtOPH_PTN_NAME As New DataGridTextBoxColumn
            Dim txtOPH_OP_NAME As New DataGridTextBoxColumn
            Dim txtOPH_OPMSG As New DataGridTextBoxColumn

            txtNo.MappingName = "NO"
            txtNo.HeaderText = "No"
            txtNo.Width = 30

            txtOPH_ADD_DT.MappingName = "OPH_ADD_DT"
            txtOPH_ADD_DT.HeaderText = "処理日時"
            txtOPH_ADD_DT.Width = 130

            txtOPH_PTN_NAME.MappingName = "OPH_TRI_NM"
            txtOPH_PTN_NAME.HeaderText = "利用会社"
            txtOPH_PTN_NAME.Width = 120

            txtOPH_OP_NAME.MappingName = "OPH_OP_NM"
            txtOPH_OP_NAME.HeaderText = "処理名"
            txtOPH_OP_NAME.Width = 150

            txtOPH_OPMSG.MappingName = "OPH_OP_MSG"
            txtOPH_OPMSG.HeaderText = "処理詳細"
            txtOPH_OPMSG.Width = 330

            With cTSProc.GridColumnStyles
                .Add(txtNo)
                .Add(txtOPH_ADD_DT)
                .Add(txtOPH_PTN_NAME)
                .Add(txtOPH_OP_NAME)
                .Add(txtOPH_OPMSG)
            End With

            ' Called once per form from OnLoad; the grid's style collection does not accept a
            ' second style with the same MappingName.
            grdSyori.TableStyles.Add(cTSProc)

            ' Set after the style is added; it makes every column of this grid non-editable.
            cTSProc.ReadOnly = True
        Catch ex As Exception
            Throw New Exception("LPSetProperty_ProcHistory:" & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern as the processing style, with eleven columns for communication history. Widths
    ''' are in pixels, and each column MappingName must match a DataColumn name created in
    ''' LPSetData.
    ''' </summary>
    Private Sub LPSetProperty_CommunicationHistory()

        Try
            Dim cTSCommunication As New DataGridTableStyle()
            '通信履歴項目
            With cTSCommunication
                .MappingName = c_COMMUNICATION_HISTORY
                .AlternatingBackColor = Color.Lavender
                .BackColor = Color.White
                .GridLineColor = Color.White
                .ForeColor = Color.MidnightBlue
                .HeaderBackColor = Color.MidnightBlue
                .HeaderForeColor = Color.White
                .LinkColor = Color.Teal
                .SelectionBackColor = Color.CadetBlue
                .SelectionForeColor = Color.White
            End With

            Dim txtNo As New DataGridTextBoxColumn
            Dim txtCMH_STT_TM As New DataGridTextBoxColumn
            Dim txtCMH_END_TM As New DataGridTextBoxColumn
            Dim txtCMH_DATA_KIND As New DataGridTextBoxColumn
            Dim txtCMH_SR_KBN As New DataGridTextBoxColumn
            Dim txtCMH_DATA_SIZE As New DataGridTextBoxColumn
            Dim txtCMH_CMP_CD As New DataGridTextBoxColumn
            Dim txtCMH_ERR_KBN As New DataGridTextBoxColumn
            Dim txtCMH_DATA_FILE As New DataGridTextBoxColumn
            Dim txtCMH_PROTCOL As New DataGridTextBoxColumn
            Dim txtCMH_TRI_NM As New DataGridTextBoxColumn

            txtNo.MappingName = "NO"
            txtNo.HeaderText = "No"
            txtNo.Width = 30

            txtCMH_STT_TM.MappingName = "CMH_STT_TM"
            txtCMH_STT_TM.HeaderText = "通信開始時間"
            txtCMH_STT_TM.Width = 120

            txtCMH_END_TM.MappingName = "CMH_END_TM"
            txtCMH_END_TM.HeaderText = "通信終了時間"
            txtCMH_END_TM.Width = 120

            txtCMH_DATA_KIND.MappingName = "CMH_DATA_KIND"
            txtCMH_DATA_KIND.HeaderText = "データ種"
            txtCMH_DATA_KIND.Width = 60

            txtCMH_SR_KBN.MappingName = "CMH_SR_KBN"
            txtCMH_SR_KBN.HeaderText = "送受信区分"
            txtCMH_SR_KBN.Width = 60

            txtCMH_DATA_SIZE.MappingName = "CMH_DATA_SIZE"
            txtCMH_DATA_SIZE.HeaderText = "送受信データサイズ"
            txtCMH_DATA_SIZE.Width = 80

            txtCMH_CMP_CD.MappingName = "CMH_CMP_CD"
            txtCMH_CMP_CD.HeaderText = "完了コード"
            txtCMH_CMP_CD.Width = 60

            txtCMH_ERR_KBN.MappingName = "CMH_ERR_KBN"
            txtCMH_ERR_KBN.HeaderText = "エラー区分"
            txtCMH_ERR_KBN.Width = 60

            txtCMH_DATA_FILE.MappingName = "CMH_DATA_FILE"
            txtCMH_DATA_FILE.HeaderText = "ファイルパス"
            txtCMH_DATA_FILE.Width = 40

            txtCMH_PROTCOL.MappingName = "CMH_PROTCOL"
            txtCMH_PROTCOL.HeaderText = "通信プロトコル"
            txtCMH_PROTCOL.Width = 50

            txtCMH_TRI_NM.MappingName = "CMH_TRI_NM"
            txtCMH_TRI_NM.HeaderText = "利用会社"
            txtCMH_TRI_NM.Width = 120

            With cTSCommunication.GridColumnStyles
                .Add(txtNo)
                .Add(txtCMH_STT_TM)
                .Add(txtCMH_END_TM)
                .Add(txtCMH_DATA_KIND)
                .Add(txtCMH_SR_KBN)
                .Add(txtCMH_DATA_SIZE)
                .Add(txtCMH_CMP_CD)
                .Add(txtCMH_ERR_KBN)
                .Add(txtCMH_DATA_FILE)
                .Add(txtCMH_PROTCOL)
                .Add(txtCMH_TRI_NM)
            End With

            grdTusin.TableStyles.Add(cTSCommunication)

            cTSCommunication.ReadOnly = True
        Catch ex As Exception
            Throw New Exception("LPSetProperty_CommunicationHistory:" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Input/output style. Where a variable name and its MappingName differ (for example, MSG,
    ''' DATA_FILE and TRI_NM), the MappingName is what must match the columns built in LPSetData.
    ''' </summary>
    Private Sub LPSetProperty_InOutHistory()
        Try
            Dim cTSInOut As New DataGridTableStyle()
            '入出力処理履歴
            With cTSInOut
                .MappingName = c_INOUT_HISTORY          'マッピング
                .AlternatingBackColor = Color.Lavender
                .BackColor = Color.White
                .GridLineColor = Color.White
                .ForeColor = Color.MidnightBlue
                .HeaderBackColor = Color.MidnightBlue
                .HeaderForeColor = Color.White
                .LinkColor = Color.Teal
                .SelectionBackColor = Color.CadetBlue
                .SelectionForeColor = Color.White
            End With

            Dim txtNo As New DataGridTextBoxColumn              'No
            Dim txtCMH_ADD_DATE As New DataGridTextBoxColumn    '処理日時
            Dim txtDATA_KIND As New DataGridTextBoxColumn       'データ種
            Dim txtINOUT_KBN As New DataGridTextBoxColumn       '入出力区分（入力、出力）
            Dim txtONLINE_KBN As New DataGridTextBoxColumn      '処理区分（オンライン、CSV、固定長ファイル)
            Dim txtERR_KBN As New DataGridTextBoxColumn         'エラー状況
            Dim txtINPUT_P_COUNT As New DataGridTextBoxColumn   '新規件数(伝票)
            Dim txtINPUT_C_COUNT As New DataGridTextBoxColumn   '新規件数(明細)
            Dim txtUPDATE_C_COUNT As New DataGridTextBoxColumn  '更新件数(明細)
            Dim txtERR_COUNT As New DataGridTextBoxColumn       'エラー件数
            Dim txtRECODE_COUNT As New DataGridTextBoxColumn    '入力件数(レコード件数)
            Dim txtCMH_CMP_CD As New DataGridTextBoxColumn      '処理メッセージ
            Dim txtCMH_DATA_FILE As New DataGridTextBoxColumn   'データファイル
            Dim txtCMH_TRI_NM As New DataGridTextBoxColumn      '利用会社

            txtNo.MappingName = "NO"
            txtNo.HeaderText = "No"
            txtNo.Width = 30

            txtCMH_ADD_DATE.MappingName = "CMH_ADD_DATE"
            txtCMH_ADD_DATE.HeaderText = "処理日時"
            txtCMH_ADD_DATE.Width = 120

            txtDATA_KIND.MappingName = "DATA_KIND"
            txtDATA_KIND.HeaderText = "データ種"
            txtDATA_KIND.Width = 50

            txtINOUT_KBN.MappingName = "INOUT_KBN"
            txtINOUT_KBN.HeaderText = "入出力"
            txtINOUT_KBN.Width = 50

            txtONLINE_KBN.MappingName = "ONLINE_KBN"
            txtONLINE_KBN.HeaderText = "区分"
            txtONLINE_KBN.Width = 70

            txtERR_KBN.MappingName = "ERR_KBN"
            txtERR_KBN.HeaderText = "エラー区分"
            txtERR_KBN.Width = 70

            txtINPUT_P_COUNT.MappingName = "INPUT_P_COUNT"
            txtINPUT_P_COUNT.HeaderText = "新規件数(伝票)"
            txtINPUT_P_COUNT.Width = 90

            txtINPUT_C_COUNT.MappingName = "INPUT_C_COUNT"
            txtINPUT_C_COUNT.HeaderText = "新規件数(明細)"
            txtINPUT_C_COUNT.Width = 95

            txtUPDATE_C_COUNT.MappingName = "UPDATE_C_COUNT"
            txtUPDATE_C_COUNT.HeaderText = "更新件数(明細)"
            txtUPDATE_C_COUNT.Width = 95

            txtERR_COUNT.MappingName = "ERR_COUNT"
            txtERR_COUNT.HeaderText = "エラー明細件数"
            txtERR_COUNT.Width = 95

            txtRECODE_COUNT.MappingName = "RECODE_COUNT"
            txtRECODE_COUNT.HeaderText = "入力件数(レコード件数)"
            txtRECODE_COUNT.Width = 125

            ' Despite the variable name, this column shows MSG, which LPSetData fills from
            ' IOH_MESSAGE.
            txtCMH_CMP_CD.MappingName = "MSG"
            txtCMH_CMP_CD.HeaderText = "処理メッセージ"
            txtCMH_CMP_CD.Width = 80

            txtCMH_DATA_FILE.MappingName = "DATA_FILE"
            txtCMH_DATA_FILE.HeaderText = "データファイル"
            txtCMH_DATA_FILE.Width = 80

            txtCMH_TRI_NM.MappingName = "TRI_NM"
            txtCMH_TRI_NM.HeaderText = "利用会社"
            txtCMH_TRI_NM.Width = 100

            With cTSInOut.GridColumnStyles
                .Add(txtNo)
                .Add(txtCMH_ADD_DATE)
                .Add(txtDATA_KIND)
                .Add(txtINOUT_KBN)
                .Add(txtONLINE_KBN)
                .Add(txtERR_KBN)
                .Add(txtINPUT_P_COUNT)
                .Add(txtINPUT_C_COUNT)
                .Add(txtUPDATE_C_COUNT)
                .Add(txtERR_COUNT)
                .Add(txtRECODE_COUNT)
                .Add(txtCMH_CMP_CD)
                .Add(txtCMH_DATA_FILE)
                .Add(txtCMH_TRI_NM)
            End With

            grdInOut.TableStyles.Add(cTSInOut)
            cTSInOut.ReadOnly = True

        Catch ex As Exception
            Throw New Exception("LPSetProperty_InOutHistory" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds all three tables into a new DataSet on every call and rebinds each grid, so earlier
    ''' results are replaced, not appended. Tabs are filled in the order processing, communication,
    ''' input/output. If a query fails, a message box shows ERR_MSG and the method returns, leaving
    ''' the later grids as they were.
    ''' </summary>
    Private Sub LPSetData()
        Dim ds1 As New DataSet("dsWK")
        Dim sqlstr As String
        Dim strDateStart As String      '検索開始日付
        Dim strDateEnd As String        '検索終了日付

        Dim tbl As DataTable
        Dim dtCol As DataColumn
        Dim h As New Hashtable
        Dim lngNo As Integer

        Dim dr As DataRow

        ctlRireki.Enabled = True 'No1Ver2 

        ' The date-time is formatted as 19 characters, and characters 1 to 10 are kept, leaving
        ' only the yyyy/MM/dd part; a value at 15:30 on any day yields that day's date with the
        ' time dropped.
        strDateStart = Mid(Format(dtpDateStart.Value, "yyyy/MM/dd HH:mm:ss"), 1, 10)
        strDateEnd = Mid(Format(dtpDateEnd.Value, "yyyy/MM/dd HH:mm:ss"), 1, 10)

        '####################################################################
        ' 処理履歴データ取得
        '####################################################################

        'データテーブルを生成
        tbl = New DataTable()
        ' Must equal the MappingName given in LPSetProperty_ProcHistory for that style to apply.
        tbl.TableName = c_PROC_HISTORY

        '処理履歴項目
        dtCol = New DataColumn()                                    'No
        dtCol.DataType = System.Type.GetType("System.Int32")
        dtCol.ColumnName = "NO"
        tbl.Columns.Add(dtCol)

        dtCol = New DataColumn()                                    '処理日時
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "OPH_ADD_DT"
        tbl.Columns.Add(dtCol)

        dtCol = New DataColumn()                                    '※処理時間(消さない)
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "OPH_ADD_TM"
        tbl.Columns.Add(dtCol)

        dtCol = New DataColumn()                                    '利用会社
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "OPH_TRI_NM"
        tbl.Columns.Add(dtCol)

        dtCol = New DataColumn()                                    '処理名
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "OPH_OP_NM"
        tbl.Columns.Add(dtCol)

        dtCol = New DataColumn()                                    '処理詳細
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "OPH_OP_MSG"
        tbl.Columns.Add(dtCol)

        'データ取得
        Dim dsHistory As New DataSet              'データセット取得 

        '処理履歴SQL文（パラメータ：処理日 ＊From～Toまでの範囲指定）
        sqlstr = " SELECT * FROM PROC_HISTORY "
        ' FORMAT turns the stored date into the same zero-padded yyyy/MM/dd text, so BETWEEN
        ' compares strings and includes both end days; if the start date is after the end date, no
        ' rows match.
        sqlstr = sqlstr & " WHERE FORMAT(PH_ADD_DATE,'YYYY/MM/dd') BETWEEN '" & strDateStart & "' AND '" & strDateEnd & "' "
        If Mode <> 0 Then
            ' Single quotes in the chain code are doubled so the value stays inside the quoted SQL
            ' literal.
            sqlstr = sqlstr & "AND PH_CHAIN_CD='" & Replace(ChainCode, "'", "''") & "' "
        End If


        ' Fills dsHistory under the table name PROC_HISTORY; the result is then read back as
        ' Tables(0).
        If Not HISTORY_DBCTL.OpenDataSet(dsHistory, c_PROC_HISTORY, sqlstr) Then
            MsgBox("SQLの実行に失敗しました" & vbCrLf & HISTORY_DBCTL.ERR_MSG, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim drAr() As DataRow
        ' An empty filter keeps every row, and sorting by PH_NO descending puts the highest number
        ' first: PH_NO values 5, 9 and 7 come out as 9, 7, 5 and get NO 1, 2, 3.
        drAr = dsHistory.Tables(0).Select("", "PH_NO DESC")         '降順(新しい順)にデータを取得

        Dim i As Integer
        For i = 0 To drAr.Length - 1
            ' lngNo also serves as the row count tested after binding.
            lngNo = lngNo + 1

            dr = tbl.NewRow
            dr("NO") = lngNo
            dr("OPH_ADD_DT") = drAr(i).Item("PH_ADD_DATE")

            ' The company column shows the code and the name joined by a full-width colon.
            dr("OPH_TRI_NM") = drAr(i).Item("PH_CLAIM_CD") & "：" & drAr(i).Item("PH_CLAIM_NAME")               '再検討
            dr("OPH_OP_NM") = drAr(i).Item("PH_PROC_NAME")
            dr("OPH_OP_MSG") = drAr(i).Item("PH_PROC_CONTENTS")
            tbl.Rows.Add(dr)
        Next

        '処理履歴タブにデータテーブルを関連付け
        ds1.Tables.Add(tbl)

        '処理履歴タブへのデータバインド
        grdSyori.SetDataBinding(ds1, c_PROC_HISTORY)

        ' With no rows, the header is hidden and a no-history label appears instead; with rows,
        ' the label is hidden again, which matters when a later search finds data.
        If lngNo = 0 Then

            grdSyori.ColumnHeadersVisible = False
            lblprocNoHistory.Visible = True

            If ctlRireki.SelectedIndex = 0 Then
            End If

        Else

            lblprocNoHistory.Visible = False
            grdSyori.ColumnHeadersVisible = True
        End If

        'コンポーネント・メモリのクリア
        dsHistory = Nothing
        ' A new DataSet is used for the next query, so that Tables(0) is read from a set holding
        ' only that query's result.
        dsHistory = New DataSet
        drAr = Nothing
        sqlstr = ""

        '####################################################################
        ' 通信履歴データ取得
        '####################################################################

        '通信履歴用データテーブルを生成
        tbl = New DataTable()
        ' Must equal the MappingName given in LPSetProperty_CommunicationHistory.
        tbl.TableName = c_COMMUNICATION_HISTORY

        '通信履歴項目
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.Int32")
        dtCol.ColumnName = "NO"
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "CMH_STT_TM"
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "CMH_END_TM"
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "CMH_DATA_KIND"
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "CMH_SR_KBN"
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        ' Typed Int32, so each copied CH_DATA_SIZE must convert to an integer or be null when the
        ' row is filled.
        dtCol.DataType = System.Type.GetType("System.Int32")
        dtCol.ColumnName = "CMH_DATA_SIZE"
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "CMH_CMP_CD"
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "CMH_ERR_KBN"
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "CMH_DATA_FILE"
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "CMH_PROTCOL"
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "CMH_TRI_NM"
        tbl.Columns.Add(dtCol)

        '通信履歴SQL文（パラメータ：処理日 ＊From～Toまでの範囲指定）
        sqlstr = " SELECT * FROM COMMUNICATION_HISTORY "
        sqlstr = sqlstr & " WHERE FORMAT(CH_ADD_DATE,'YYYY/MM/dd') BETWEEN  '" & strDateStart & "' AND '" & strDateEnd & "' "
        If Mode <> 0 Then
            sqlstr = sqlstr & "AND CH_CHAIN_CD='" & Replace(ChainCode, "'", "''") & "' "
        End If

        If Not HISTORY_DBCTL.OpenDataSet(dsHistory, c_COMMUNICATION_HISTORY, sqlstr) Then
            MsgBox("SQLの実行に失敗しました" & vbCrLf & HISTORY_DBCTL.ERR_MSG, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        drAr = dsHistory.Tables(0).Select("", "CH_NO DESC")         '降順(新しい順)にデータを取得

        ' Reset so that numbering restarts at 1 for this tab.
        lngNo = 0
        For i = 0 To drAr.Length - 1
            lngNo = lngNo + 1

            dr = tbl.NewRow
            dr("NO") = lngNo
            dr("CMH_STT_TM") = drAr(i).Item("CH_START_TIME")
            dr("CMH_END_TM") = drAr(i).Item("CH_END_TIME")

            ' A null data kind stays null instead of being passed to DataID2DataName, whose
            ' parameter is a String.
            If IsDBNull(drAr(i).Item("CH_DATA_KIND")) Then
                dr("CMH_DATA_KIND") = DBNull.Value
            Else
                dr("CMH_DATA_KIND") = DataID2DataName(drAr(i).Item("CH_DATA_KIND"))
            End If

            ' Only a type of 2 is shown as send; every other value, 1 included, shows as receive.
            If drAr(i).Item("CH_SR_TYPE") = 2 Then
                dr("CMH_SR_KBN") = "送信"
            Else
                dr("CMH_SR_KBN") = "受信"
            End If
            dr("CMH_DATA_SIZE") = drAr(i).Item("CH_DATA_SIZE")
            dr("CMH_CMP_CD") = drAr(i).Item("CH_RESULT_CODE")
            ' Only level 9 is shown as error; any other level reads as normal.
            If drAr(i).Item("CH_LEVEL") = 9 Then
                dr("CMH_ERR_KBN") = "エラー"
            Else
                dr("CMH_ERR_KBN") = "正常"
            End If
            dr("CMH_DATA_FILE") = drAr(i).Item("CH_DATA_FILE")
            dr("CMH_PROTCOL") = drAr(i).Item("CH_PROTOCOL")
            dr("CMH_TRI_NM") = drAr(i).Item("CH_CLAIM_CD") & "：" & drAr(i).Item("CH_CLAIM_NAME")               '再検討
            tbl.Rows.Add(dr)

        Next

        '通信履歴用データテーブルを生成(データテーブルを追加)
        ds1.Tables.Add(tbl)
        grdTusin.SetDataBinding(ds1, c_COMMUNICATION_HISTORY)          '通信データバインド

        If lngNo = 0 Then

            grdTusin.ColumnHeadersVisible = False
            lblcomNoHistory.Visible = True

            If ctlRireki.SelectedIndex = 1 Then
            End If

        Else

            grdTusin.ColumnHeadersVisible = True
            lblcomNoHistory.Visible = False

        End If

        'コンポーネント・メモリのクリア
        dsHistory = Nothing
        dsHistory = New DataSet
        drAr = Nothing
        sqlstr = ""

        '入出力履歴テーブルの生成
        tbl = New DataTable()
        ' Must equal the MappingName given in LPSetProperty_InOutHistory.
        tbl.TableName = c_INOUT_HISTORY     'テーブル名

        '入出力履歴項目
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.Int32")
        dtCol.ColumnName = "NO"             'No
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "CMH_ADD_DATE"   '処理日時
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "DATA_KIND"      'データID（データ種）
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "INOUT_KBN"      '入出力区分（入力、出力）
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "ONLINE_KBN"      '処理区分（オンライン、CSV、固定長ファイル)
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "ERR_KBN"      'エラー状況
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        ' This and the next four count columns are Int32, so the copied IOH count values must
        ' convert to integers or be null.
        dtCol.DataType = System.Type.GetType("System.Int32")
        dtCol.ColumnName = "INPUT_P_COUNT"      '新規件数(伝票)
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.Int32")
        dtCol.ColumnName = "INPUT_C_COUNT"      '新規件数(明細)
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.Int32")
        dtCol.ColumnName = "UPDATE_C_COUNT"      '更新件数(明細)
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.Int32")
        dtCol.ColumnName = "ERR_COUNT"      '明細エラー件数
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.Int32")
        dtCol.ColumnName = "RECODE_COUNT"      '入力件数（レコード件数)
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "MSG"      '処理メッセージ
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "DATA_FILE"     'データファイル
        tbl.Columns.Add(dtCol)
        dtCol = New DataColumn()
        dtCol.DataType = System.Type.GetType("System.String")
        dtCol.ColumnName = "TRI_NM"      '利用会社
        tbl.Columns.Add(dtCol)

        '入出力履歴SQL文（パラメータ：処理日 ＊From～Toまでの範囲指定）
        sqlstr = "SELECT * FROM INOUT_HISTORY "
        sqlstr = sqlstr & " WHERE FORMAT(IOH_ADD_DATE,'YYYY/MM/dd') BETWEEN  '" & strDateStart & "' AND '" & strDateEnd & "' "
        If Mode <> 0 Then
            sqlstr = sqlstr & "AND IOH_CHAIN_CD='" & Replace(ChainCode, "'", "''") & "' "
        End If

        If Not HISTORY_DBCTL.OpenDataSet(dsHistory, c_INOUT_HISTORY, sqlstr) Then
            MsgBox("SQLの実行に失敗しました" & vbCrLf & HISTORY_DBCTL.ERR_MSG, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        drAr = dsHistory.Tables(0).Select("", "IOH_NO DESC")         '降順(新しい順)にデータを取得

        lngNo = 0
        For i = 0 To drAr.Length - 1
            lngNo = lngNo + 1

            dr = tbl.NewRow
            dr("NO") = lngNo
            dr("CMH_ADD_DATE") = drAr(i).Item("IOH_ADD_DATE")       '処理日時

            If IsDBNull(drAr(i).Item("IOH_DATA_KIND")) Then         'データ種
                dr("DATA_KIND") = DBNull.Value
            Else
                dr("DATA_KIND") = DataID2DataName(drAr(i).Item("IOH_DATA_KIND"))
            End If

            ' Only 1 maps to output; any other value maps to input.
            If drAr(i).Item("IOH_INOUT") = 1 Then
                dr("INOUT_KBN") = "出力"
            Else
                dr("INOUT_KBN") = "入力"
            End If

            ' Values 0, 1 and 2 map to online, CSV file and fixed-length file; any other value
            ' leaves the cell empty.
            If drAr(i).Item("IOH_ONLINE") = 0 Then
                dr("ONLINE_KBN") = "オンライン"
            ElseIf drAr(i).Item("IOH_ONLINE") = 1 Then
                dr("ONLINE_KBN") = "ＣＳＶファイル"
            ElseIf drAr(i).Item("IOH_ONLINE") = 2 Then
                dr("ONLINE_KBN") = "固定長ファイル"
            Else
                dr("ONLINE_KBN") = ""
            End If

            ' Levels 0, 1 and 9 map to normal, partial error and error; any other value matches no
            ' case, so ERR_KBN stays null in that row.
            Select Case drAr(i).Item("IOH_LEVEL")
                Case 0
                    dr("ERR_KBN") = "正常"
                Case 1
                    dr("ERR_KBN") = "一部エラー"
                Case 9
                    dr("ERR_KBN") = "エラー"
            End Select

            dr("INPUT_P_COUNT") = drAr(i).Item("IOH_INPUT_P_COUNT")     '新規件数(伝票)
            dr("INPUT_C_COUNT") = drAr(i).Item("IOH_INPUT_C_COUNT")     '新規件数(明細)
            dr("UPDATE_C_COUNT") = drAr(i).Item("IOH_UPDATE_C_COUNT")   '更新件数(明細)
            dr("ERR_COUNT") = drAr(i).Item("IOH_ERROR_C_COUNT")         '明細エラー件数
            ' The record-count column is filled from IOH_DATA_LENGTH.
            dr("RECODE_COUNT") = drAr(i).Item("IOH_DATA_LENGTH")        '入力件数（レコード件数)
            dr("MSG") = drAr(i).Item("IOH_MESSAGE")                     '処理メッセージ
            dr("DATA_FILE") = drAr(i).Item("IOH_DATA_FILE")             'データファイル
            dr("TRI_NM") = drAr(i).Item("IOH_CLAIM_CD") & "：" & drAr(i).Item("IOH_CLAIM_NAME")                 '再検討
            tbl.Rows.Add(dr)
        Next

        '入出力履歴用データテーブルを生成(データテーブルを追加)
        ds1.Tables.Add(tbl)
        grdInOut.SetDataBinding(ds1, c_INOUT_HISTORY)          '入出力データバインド

        If lngNo = 0 Then

            grdInOut.ColumnHeadersVisible = False
            lblInOutNoHistory.Visible = True

            If ctlRireki.SelectedIndex = 1 Then
            End If

        Else

            grdInOut.ColumnHeadersVisible = True
            lblInOutNoHistory.Visible = False

        End If

        'コンポーネント・メモリのクリア
        dsHistory = Nothing
        dsHistory = New DataSet
        drAr = Nothing
        sqlstr = ""

    End Sub


    ''' <summary>
    ''' One handler serves both toolbars and tells them apart by the sender's control name, so
    ''' renaming either toolbar control means changing the Case labels too.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim strName As String = DirectCast(sender, Control).Name

        Select Case strName
            Case "ctlToolBar"
                ' Position of the clicked button in ctlToolBar; only index 0 is acted on,
                ' rerunning the search with the current picker dates.
                Dim selectedIndex As Integer = Me.ctlToolBar.Buttons.IndexOf(e.Button)

                Select Case selectedIndex
                    Case 0      '検索
                        Call LPSetData()
                    Case Else
                End Select
            Case "ctlToolBar_Exit"
                '閉じる
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Lookup is by exact string, so an ID must match the XML DATA_ID text: with "02" loaded, "02"
    ''' gives its VALUE, but "2" gives 未定義(2), and any ID missing from the file also gives 未定義 with
    ''' the ID in brackets.
    ''' </summary>
    Private Function DataID2DataName(ByVal strDataID As String) As String
        Try
            If g_dataIDHash.Contains(strDataID) Then
                DataID2DataName = CStr(g_dataIDHash(strDataID))
            Else
                DataID2DataName = "未定義(" & strDataID & ")"
            End If
        Catch ex As Exception
            ' Errors go to the caller unchanged.
            Throw ex
        End Try
    End Function

    '基本データＩＤ情報ファイルの取り込み
    '基本データＩＤ情報ファイル構造
    '<?xml version="1.0" standalone="yes"?>
    '<NewDataSet>
    '  <SYSTEM_DATA_ID>           基本データＩＤテーブル
    '    <DATA_ID>02</DATA_ID>       データ種ID
    '    <VALUE>請求システム用データ</VALUE>     表示文字列
    '  </SYSTEM_DATA_ID>
    '  ・・・・・・必要なだけ
    '</NewDataSet>
    Private Function readDataID() As Hashtable
        ' Returned as built; an empty SYSTEM_DATA_ID table yields an empty map, and then every
        ' lookup falls back to the undefined text.
        Dim ret As New Hashtable()

        Try
            Dim ds As New DataSet()
            If Not System.IO.File.Exists(System.IO.Path.Combine(strXmlDir, DataIDXml)) Then
                Throw New Exception("基本データＩＤ情報ファイルが存在しません。FILE=" & DataIDXml)
            End If
            ds.ReadXml(System.IO.Path.Combine(strXmlDir, DataIDXml))

            Dim drAr() As DataRow
            ' Rows are sorted by DATA_ID, but the Hashtable keeps no order; the sort only decides
            ' which row is added first.
            drAr = ds.Tables(c_SYSTEM_DATA_ID).Select("", c_DATA_ID)
            Dim dr As DataRow
            For Each dr In drAr
                ' Keys are stored as text; Hashtable.Add throws on a repeated DATA_ID, and the
                ' Catch below turns that into the read error.
                ret.Add(dr(c_DATA_ID).ToString, dr(c_VALUE))
            Next
        Catch ex As Exception
            ' Every failure here (missing file, unreadable XML, missing table or column, duplicate
            ' key) is reported with this single message naming the file, and the inner message is
            ' not carried over.
            Throw New Exception("基本データＩＤ情報ファイル読込エラー。FILE=" & DataIDXml)
        End Try
        Return ret
    End Function

End Class
