' Shows three read-only history lists (processing, communication and input/output) for a date
' range chosen in two date pickers. On load the form gives each DataGrid a table style whose
' MappingName matches the name of the DataTable that LPSetData binds later. It then reads a
' data-ID-to-name map from IT2System.xml and, for the two chain codes listed in OnLoad, also reads
' a per-chain CommProcInfo.xml. LPSetData queries each history table through HISTORY_DBCTL, copies
' the rows newest first into display tables held in one DataSet, and binds each grid to its table.
' The toolbar's first button and F3 run LPSetData again with the current dates, and the exit
' button and F12 close the form.
Imports System.ComponentModel
Imports System.IO
Imports ZenmeRa
Imports TelteVik

Public Class FrmV7History

    ''' <summary>
    ''' LPSetData runs every query through this. The three- and five-argument constructors set it and
    ''' strXmlDir (the three-argument one from the HISTORY engine); only the five-argument one sets Mode.
    ''' </summary>
    Private HISTORY_DBCTL As clsdbctl
    ''' <summary>
    ''' Zero, which is the default, queries the history of every chain. Any other value adds a
    ''' chain-code condition to each of the three queries in LPSetData. Only the five-argument
    ''' constructor assigns it, so forms built any other way always show every chain.
    ''' </summary>
    Private Mode As Integer

    ''' <summary>
    ''' Each of these three names is used four times and must match in all four places: as the table
    ''' style MappingName, as the display DataTable name, as the table name passed to OpenDataSet
    ''' and as the member named in SetDataBinding. If they differ, the grid falls back to default
    ''' columns and the styles set here are ignored.
    ''' </summary>
    Private Const c_PROC_HISTORY As String = "PROC_HISTORY"
    Private Const c_COMMUNICATION_HISTORY As String = "COMMUNICATION_HISTORY"
    Private Const c_INOUT_HISTORY As String = "INOUT_HISTORY"

#Region "コンストラクタ"
    Private dbeCtl As clsDBEngineCtl
    ''' <summary>
    ''' Decides which data-kind lookup LPSetData uses and names the subfolder of strXmlDir that
    ''' holds CommProcInfo.xml. When Mode is nonzero it also filters all three queries, and its
    ''' quote characters are doubled before it goes into SQL.
    ''' </summary>
    Private ChainCode As String

    'デフォルトコンストラクタ
    Public Sub New()
        ' This constructor sets no database control, chain code or XML folder. OnLoad reads
        ' strXmlDir and HISTORY_DBCTL, which only the three- and five-argument constructors
        ' assign.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化処理を追加してください

    End Sub

    '2005.01.14 connection文字列をパラメータでもらう
    Public Sub New(ByRef paraDBE As clsDBEngineCtl)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化処理を追加してください
        dbeCtl = paraDBE

    End Sub

    Public Sub New(ByRef paraDBE As clsDBEngineCtl, ByVal paraChainCode As String, ByVal strXmlPath As String)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化処理を追加してください
        dbeCtl = paraDBE
        ChainCode = paraChainCode
        ' Starts the HISTORY engine and then takes that engine's control object as HISTORY_DBCTL,
        ' which every query in LPSetData goes through.
        paraDBE.getEngine("HISTORY").engineStart(True)
        HISTORY_DBCTL = paraDBE.getEngine("HISTORY").getDBctl()
        strXmlDir = strXmlPath

    End Sub

    Private strXmlDir As String
    ''' <summary>
    ''' Takes the database control directly rather than fetching it from the HISTORY engine. This is
    ''' the only constructor that can set Mode; leaving DispMode at 0 shows the history of every
    ''' chain.
    ''' </summary>
    Public Sub New(ByRef paraDBE As clsDBEngineCtl, _
                   ByRef paraDBctl As clsdbctl, _
                   ByVal paraChainCode As String, _
                   ByVal paraXmlPath As String, _
                   Optional ByVal DispMode As Integer = 0)

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化処理を追加してください
        dbeCtl = paraDBE
        ChainCode = paraChainCode
        HISTORY_DBCTL = paraDBctl
        Mode = DispMode
        strXmlDir = paraXmlPath

    End Sub
#End Region

    'INI File関連
    Private Const c_SYSTEM_DATA_ID As String = "SYSTEM_DATA_ID"
    Private Const c_DATA_ID As String = "DATA_ID"
    Private Const c_VALUE As String = "VALUE"

    ''' <summary>
    ''' readDataID joins this name onto strXmlDir. If the file is missing, readDataID throws and
    ''' OnLoad does not catch it, so the form cannot finish loading.
    ''' </summary>
    Private DataIDXml As String = "IT2System.xml"

    ''' <summary>
    ''' Maps DATA_ID to VALUE and is built once in OnLoad. Keys are stored as the ToString of
    ''' DATA_ID, so a lookup has to pass exactly the same text.
    ''' </summary>
    Private g_dataIDHash As Hashtable

    ''' <summary>
    ''' Only readPSTNDataID fills this, for the two listed chain codes. It stays an empty DataSet
    ''' when CommProcInfo.xml is absent, and in that case getPSTNDataName returns the 未定義 text for
    ''' every id.
    ''' </summary>
    Private xmlPSTNDs As DataSet

    ''' <summary>
    ''' 処理日時Set
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPSetProperty_ProcHistory()
        Try
            ' The MappingName must equal c_PROC_HISTORY, the TableName LPSetData gives the
            ' processing display table. Otherwise these colors, headers and widths are not
            ' applied.
            Dim ts As New DataGridTableStyle
            ts.MappingName = c_PROC_HISTORY
            ts.AlternatingBackColor = Color.Lavender
            ts.BackColor = Color.White
            ts.GridLineColor = Color.White
            ts.ForeColor = Color.MidnightBlue
            ts.HeaderBackColor = Color.MidnightBlue
            ts.HeaderForeColor = Color.White
            ts.LinkColor = Color.Teal
            ts.SelectionBackColor = Color.CadetBlue
            ts.SelectionForeColor = Color.White


            Dim bc1 As New DataGridTextBoxColumn
            Dim bc2 As New DataGridTextBoxColumn
            Dim bc3 As New DataGridTextBoxColumn
            Dim bc4 As New DataGridTextBoxColumn
            Dim bc5 As New DataGridTextBoxColumn
            Dim bc6 As New DataGridTextBoxColumn

            ' Each MappingName names a column that LPSetData creates in the processing display
            ' table. OPH_ADD_TM is created there but has no style here, so once column styles
            ' exist the grid does not show it.
            bc1.MappingName = "NO"
            bc1.HeaderText = "No"
            bc1.Width = 30

            bc2.MappingName = "OPH_ADD_DT"
            bc2.HeaderText = "処理日時"
            bc2.Width = 130

            bc3.MappingName = "OPH_TRI_NM"
            bc3.HeaderText = "利用会社"
            bc3.Width = 120

            bc4.MappingName = "OPH_OP_NM"
            bc4.HeaderText = "処理名"
            bc4.Width = 150

            bc5.MappingName = "OPH_OP_MSG"
            bc5.HeaderText = "処理詳細"
            bc5.Width = 330

            bc6.MappingName = "OPH_EXTRA_TEXT1"
            bc6.HeaderText = "バージョン"
            ' Shows an empty cell instead of the DataGrid's default null text when a row has no
            ' version value.
            bc6.NullText = String.Empty
            bc6.Width = 60

            ' Columns are displayed in the order they are added.
            With ts.GridColumnStyles
                .Add(bc1)
                .Add(bc2)
                .Add(bc3)
                .Add(bc4)
                .Add(bc5)
                .Add(bc6)
            End With

            grdSyori.TableStyles.Add(ts)

            ' Makes every column under this style uneditable.
            ts.ReadOnly = True

        Catch ex As Exception
            ' Rethrows with the method name in front of the message. Only the message text
            ' survives, and OnLoad does not catch the new exception.
            Throw New Exception("LPSetProperty_ProcHistory:" & ex.Message)
        End Try
    End Sub



    ''' <summary>
    ''' 通信履歴Set
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPSetProperty_CommunicationHistory()
        Try
            Dim ts As New DataGridTableStyle
            ' Must equal the TableName of the communication display table built in LPSetData.
            ts.MappingName = c_COMMUNICATION_HISTORY
            ts.AlternatingBackColor = Color.Lavender
            ts.BackColor = Color.White
            ts.GridLineColor = Color.White
            ts.ForeColor = Color.MidnightBlue
            ts.HeaderBackColor = Color.MidnightBlue
            ts.HeaderForeColor = Color.White
            ts.LinkColor = Color.Teal
            ts.SelectionBackColor = Color.CadetBlue
            ts.SelectionForeColor = Color.White


            Dim bc1 As New DataGridTextBoxColumn
            Dim bc2 As New DataGridTextBoxColumn
            Dim bc3 As New DataGridTextBoxColumn
            Dim bc4 As New DataGridTextBoxColumn
            Dim bc5 As New DataGridTextBoxColumn
            Dim bc6 As New DataGridTextBoxColumn
            Dim bc7 As New DataGridTextBoxColumn
            Dim bc8 As New DataGridTextBoxColumn
            Dim bc9 As New DataGridTextBoxColumn
            Dim bc10 As New DataGridTextBoxColumn
            Dim bc11 As New DataGridTextBoxColumn
            Dim bc12 As New DataGridTextBoxColumn

            ' The bc numbers do not give the display order. The Add calls below set the order.
            bc1.MappingName = "NO"
            bc1.HeaderText = "No"
            bc1.Width = 30

            bc2.MappingName = "CMH_STT_TM"
            bc2.HeaderText = "通信開始時間"
            bc2.Width = 120

            bc3.MappingName = "CMH_END_TM"
            bc3.HeaderText = "通信終了時間"
            bc3.Width = 120

            bc4.MappingName = "CMH_DATA_KIND"
            bc4.HeaderText = "データ種"
            bc4.Width = 60

            bc9.MappingName = "CMH_SR_KBN"
            bc9.HeaderText = "送受信区分"
            bc9.Width = 60

            ' CMH_DATA_SIZE is an Int32 column in the display table and is shown through a text
            ' box style.
            bc8.MappingName = "CMH_DATA_SIZE"
            bc8.HeaderText = "送受信データサイズ"
            bc8.Width = 80

            bc6.MappingName = "CMH_CMP_CD"
            bc6.HeaderText = "完了コード"
            bc6.Width = 60

            bc10.MappingName = "CMH_ERR_KBN"
            bc10.HeaderText = "エラー区分"
            bc10.Width = 60

            bc7.MappingName = "CMH_DATA_FILE"
            bc7.HeaderText = "ファイルパス"
            bc7.Width = 40

            bc11.MappingName = "CMH_PROTCOL"
            bc11.HeaderText = "通信プロトコル"
            bc11.Width = 50

            bc12.MappingName = "CMH_TRI_NM"
            bc12.HeaderText = "利用会社"
            bc12.Width = 120

            bc5.MappingName = "CMH_EXTRA_TEXT1"
            bc5.HeaderText = "バージョン"
            bc5.NullText = String.Empty
            bc5.Width = 60

            '列の追加
            With ts.GridColumnStyles
                ' Display order is No, start, end, data kind, send/receive, size, completion code,
                ' error, file, protocol, company, version. To move a column, change this list;
                ' renumbering the variables does nothing.
                .Add(bc1)
                .Add(bc2)
                .Add(bc3)
                .Add(bc4)
                .Add(bc9)
                .Add(bc8)
                .Add(bc6)
                .Add(bc10)
                .Add(bc7)
                .Add(bc11)
                .Add(bc12)
                .Add(bc5)
            End With

            grdTusin.TableStyles.Add(ts)
            '読み取り専用にする
            ts.ReadOnly = True

        Catch ex As Exception
            Throw New Exception("LPSetProperty_CommunicationHistory:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 入出力履歴Set
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPSetProperty_InOutHistory()
        Try
            Dim ts As New DataGridTableStyle
            ' Must equal the TableName of the input/output display table built in LPSetData.
            ts.MappingName = c_INOUT_HISTORY
            ts.AlternatingBackColor = Color.Lavender
            ts.BackColor = Color.White
            ts.GridLineColor = Color.White
            ts.ForeColor = Color.MidnightBlue
            ts.HeaderBackColor = Color.MidnightBlue
            ts.HeaderForeColor = Color.White
            ts.LinkColor = Color.Teal
            ts.SelectionBackColor = Color.CadetBlue
            ts.SelectionForeColor = Color.White


            Dim bc1 As New DataGridTextBoxColumn
            Dim bc2 As New DataGridTextBoxColumn
            Dim bc3 As New DataGridTextBoxColumn
            Dim bc5 As New DataGridTextBoxColumn
            Dim bc6 As New DataGridTextBoxColumn
            Dim bc7 As New DataGridTextBoxColumn
            Dim bc8 As New DataGridTextBoxColumn
            Dim bc9 As New DataGridTextBoxColumn
            Dim bc10 As New DataGridTextBoxColumn
            Dim bc11 As New DataGridTextBoxColumn
            Dim bc12 As New DataGridTextBoxColumn
            Dim bc13 As New DataGridTextBoxColumn
            Dim bc14 As New DataGridTextBoxColumn
            Dim bc15 As New DataGridTextBoxColumn
            Dim bc16 As New DataGridTextBoxColumn

            bc1.MappingName = "NO"
            bc1.HeaderText = "No"
            bc1.Width = 30

            ' Refers to the display column that LPSetData fills from IOH_ADD_DATE. This table uses
            ' that name even though it holds input/output data.
            bc2.MappingName = "CMH_ADD_DATE"
            bc2.HeaderText = "処理日時"
            bc2.Width = 120

            bc3.MappingName = "DATA_KIND"
            bc3.HeaderText = "データ種"
            bc3.Width = 50

            bc11.MappingName = "INOUT_KBN"
            bc11.HeaderText = "入出力"
            bc11.Width = 50

            bc10.MappingName = "ONLINE_KBN"
            bc10.HeaderText = "区分"
            bc10.Width = 70

            bc13.MappingName = "ERR_KBN"
            bc13.HeaderText = "エラー区分"
            bc13.Width = 70

            bc6.MappingName = "INPUT_P_COUNT"
            bc6.HeaderText = "新規件数(伝票)"
            bc6.Width = 90

            bc7.MappingName = "INPUT_C_COUNT"
            bc7.HeaderText = "新規件数(明細)"
            bc7.Width = 95

            bc8.MappingName = "UPDATE_C_COUNT"
            bc8.HeaderText = "更新件数(明細)"
            bc8.Width = 95

            bc9.MappingName = "ERR_COUNT"
            bc9.HeaderText = "エラー明細件数"
            bc9.Width = 95

            bc5.MappingName = "RECODE_COUNT"
            bc5.HeaderText = "入力件数(レコード件数)"
            bc5.Width = 125

            bc12.MappingName = "MSG"
            bc12.HeaderText = "処理メッセージ"
            bc12.Width = 80

            bc14.MappingName = "DATA_FILE"
            bc14.HeaderText = "データファイル"
            bc14.Width = 80

            bc15.MappingName = "TRI_NM"
            bc15.HeaderText = "利用会社"
            bc15.Width = 100

            bc16.MappingName = "VER"
            bc16.HeaderText = "バージョン"
            bc16.NullText = String.Empty
            bc16.Width = 60

            '列の追加
            With ts.GridColumnStyles
                ' Sets the left-to-right order of the input/output columns, independent of the
                ' variable numbers. Each name must exist as a column in the input/output display
                ' table.
                .Add(bc1)
                .Add(bc2)
                .Add(bc3)
                .Add(bc11)
                .Add(bc10)
                .Add(bc13)
                .Add(bc6)
                .Add(bc7)
                .Add(bc8)
                .Add(bc9)
                .Add(bc5)
                .Add(bc12)
                .Add(bc14)
                .Add(bc15)
                .Add(bc16)
            End With

            grdInOut.TableStyles.Add(ts)
            '読み取り専用にする
            ts.ReadOnly = True

        Catch ex As Exception
            Throw New Exception("LPSetProperty_InOutHistory" & ex.Message)
        End Try
    End Sub


    '20060410
    ''' <summary>
    ''' フォームオンロード処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Repaints the form before the XML reads and database queries below run.
        Me.Refresh()        '画面表示をし

        '日付を今月の１日にする
        dtpDateStart.CustomFormat = "yyyy/MM/dd"
        dtpDateEnd.CustomFormat = "yyyy/MM/dd"
        dtpDateStart.Format = DateTimePickerFormat.Custom
        dtpDateEnd.Format = DateTimePickerFormat.Custom
        ' Both pickers start at the current date, so the first query covers today only.
        dtpDateStart.Value = Now

        ' The table styles must be registered, and g_dataIDHash (and xmlPSTNDs for the listed
        ' chain codes) must be filled, before LPSetData runs. Its row loops look up data-kind
        ' names in those maps.
        dtpDateEnd.Value = Now

        'DAteGrid
        '処理履歴
        LPSetProperty_ProcHistory()
        '通信履歴
        LPSetProperty_CommunicationHistory()
        '入出力履歴
        LPSetProperty_InOutHistory()


        '基本データＩＤ情報取得
        g_dataIDHash = readDataID()

        'PSTN?
        Select Case ChainCode
            ' Only these two chain codes load CommProcInfo.xml. LPSetData uses the same two codes
            ' to pick getPSTNDataName over DataID2DataName, so both lists have to stay the same.
            Case "0000000000001", "0000000000002"
                readPSTNDataID()
        End Select

        '対象データの取得
        LPSetData()


    End Sub

    ''' <summary>
    ''' 使用するデータをDBより取得する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPSetData()
        ' One DataSet holds all three display tables, and each grid binds to it by its own table
        ' name. A new set is built on every call, so a search replaces the earlier results.
        Dim _ds As New DataSet("dsWK")
        Dim _dataHash As New Hashtable
        Dim strSQL As String
        Dim strDateS As String
        Dim strDateE As String
        Dim nCount As Integer

        ctlRireki.Enabled = True

        '処理日付の制限を掛ける
        strDateS = Mid(Format(CDate(dtpDateStart.Value), "yyyy/MM/dd HH:mm:ss"), 1, 10)
        strDateE = Mid(Format(CDate(dtpDateEnd.Value), "yyyy/MM/dd HH:mm:ss"), 1, 10)

        '処理履歴
        Dim regDT As DataTable
        Dim targetColumn As DataColumn
        Dim targetRow As DataRow


        ' Display table for the processing grid. The column names below must match the style
        ' MappingNames, and the NO column is a running number.
        regDT = New DataTable
        regDT.TableName = c_PROC_HISTORY
        Dim i As Integer

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.Int32")
        targetColumn.ColumnName = "NO"
        regDT.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "OPH_ADD_DT"
        regDT.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "OPH_ADD_TM"
        regDT.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "OPH_TRI_NM"
        regDT.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "OPH_OP_NM"
        regDT.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "OPH_OP_MSG"
        regDT.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "OPH_EXTRA_TEXT1"
        regDT.Columns.Add(targetColumn)

        Dim dsSiharai As New DataSet
        '処理履歴
        strSQL = " SELECT * FROM PROC_HISTORY "
        ' Dates are compared as zero-padded yyyy/MM/dd strings, so string order matches date order
        ' and BETWEEN includes both end days in full. If the start date is after the end date, no
        ' rows match.
        strSQL += " WHERE FORMAT(PH_ADD_DATE,'YYYY/MM/dd') BETWEEN '" & strDateS & "' AND '" & strDateE & "' "
        If Mode <> 0 Then
            ' Doubling any quote keeps the chain code inside a single SQL string literal.
            strSQL += "AND PH_CHAIN_CD='" & Replace(Me.ChainCode, "'", "''") & "' "
        End If
        ' On failure the message shows the control's ERR_MSG and the method returns. This grid and
        ' the grids after it keep whatever they were bound to before.
        If HISTORY_DBCTL.OpenDataSet(dsSiharai, c_PROC_HISTORY, strSQL) = False Then
            MsgBox("SQLの実行に失敗しました" & Chr(13) & Chr(10) & HISTORY_DBCTL.ERR_MSG, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        '2006/10/10 表示順を逆にする
        Dim drSiharai() As DataRow = dsSiharai.Tables(0).Select("", "PH_NO DESC")
        nCount = 0
        For i = 0 To drSiharai.Length - 1
            nCount += 1
            targetRow = regDT.NewRow
            ' NO is the position after sorting, not PH_NO. For example, rows with PH_NO 5, 7 and 6
            ' display as NO 1 for 7, 2 for 6 and 3 for 5.
            targetRow.Item("NO") = nCount
            targetRow.Item("OPH_ADD_DT") = drSiharai(i).Item("PH_ADD_DATE")

            '支払先名称
            targetRow.Item("OPH_TRI_NM") = drSiharai(i).Item("PH_CLAIM_CD") & "：" & drSiharai(i).Item("PH_CLAIM_NAME")

            targetRow.Item("OPH_OP_NM") = drSiharai(i).Item("PH_PROC_NAME")
            targetRow.Item("OPH_OP_MSG") = drSiharai(i).Item("PH_PROC_CONTENTS")
            targetRow.Item("OPH_EXTRA_TEXT1") = drSiharai(i).Item("PH_EXTRA_TEXT1")

            regDT.Rows.Add(targetRow)
        Next

        _ds.Tables.Add(regDT)
        ' Binding by table name lets the grid pick the style whose MappingName is the same.
        grdSyori.SetDataBinding(_ds, c_PROC_HISTORY)

        ' With no rows the header is hidden and the no-history label shown instead. Otherwise the
        ' label is hidden again, because it may still be visible from an earlier search.
        If nCount = 0 Then
            grdSyori.ColumnHeadersVisible = False
            lblprocNoHistory.Visible = True
            If ctlRireki.SelectedIndex = 0 Then
            End If
        Else
            lblprocNoHistory.Visible = False
            grdSyori.ColumnHeadersVisible = True
        End If


        ' Each query fills a new DataSet, and its result is read as Tables(0).
        dsSiharai = Nothing
        dsSiharai = New DataSet
        drSiharai = Nothing
        strSQL = ""

        '通信履歴
        Dim regCM As DataTable

        ' Display table for the communication grid. Its TableName and column names match the
        ' communication table style.
        regCM = New DataTable
        regCM.TableName = c_COMMUNICATION_HISTORY

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.Int32")
        targetColumn.ColumnName = "NO"
        regCM.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "CMH_STT_TM"
        regCM.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "CMH_END_TM"
        regCM.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "CMH_DATA_KIND"
        regCM.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "CMH_SR_KBN"
        regCM.Columns.Add(targetColumn)

        ' Int32 column, so each CH_DATA_SIZE value has to convert to an integer when it is
        ' assigned.
        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.Int32")
        targetColumn.ColumnName = "CMH_DATA_SIZE"
        regCM.Columns.Add(targetColumn)
        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "CMH_CMP_CD"
        regCM.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "CMH_ERR_KBN"
        regCM.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "CMH_DATA_FILE"
        regCM.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "CMH_PROTCOL"
        regCM.Columns.Add(targetColumn)

        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "CMH_TRI_NM"
        regCM.Columns.Add(targetColumn)


        targetColumn = New DataColumn
        targetColumn.DataType = Type.GetType("System.String")
        targetColumn.ColumnName = "CMH_EXTRA_TEXT1"
        regCM.Columns.Add(targetColumn)

        '通信履歴
        strSQL = " SELECT * FROM COMMUNICATION_HISTORY "
        ' Same whole-day string window and optional chain filter as the processing query, applied
        ' to CH_ADD_DATE.
        strSQL += " WHERE FORMAT(CH_ADD_DATE,'YYYY/MM/dd') BETWEEN  '" & strDateS & "' AND '" & strDateE & "' "
        If Mode <> 0 Then
            strSQL += "AND CH_CHAIN_CD='" & Replace(Me.ChainCode, "'", "''") & "' "
        End If

        If HISTORY_DBCTL.OpenDataSet(dsSiharai, c_COMMUNICATION_HISTORY, strSQL) = False Then
            MsgBox("SQLの実行に失敗しました" & Chr(13) & Chr(10) & HISTORY_DBCTL.ERR_MSG, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        '2006/10/10 表示順を逆にする
        drSiharai = dsSiharai.Tables(0).Select("", "CH_NO DESC")
        nCount = 0
        For i = 0 To drSiharai.Length - 1
            nCount += 1
            targetRow = regCM.NewRow
            targetRow.Item("NO") = nCount
            targetRow.Item("CMH_STT_TM") = drSiharai(i).Item("CH_START_TIME")
            targetRow.Item("CMH_END_TM") = drSiharai(i).Item("CH_END_TIME")

            'データ種が未定義の場合
            If IsDBNull(drSiharai(i).Item("CH_DATA_KIND")) Then
                ' A null data kind stays null and skips the lookup, so the cell shows the grid's
                ' null text rather than 未定義.
                targetRow.Item("CMH_DATA_KIND") = DBNull.Value
            Else
                ' For the two listed chain codes the name comes from CommProcInfo.xml; every other
                ' chain uses the IT2System.xml map. Both paths give 未定義(id) for an unknown id, so
                ' an id 99 missing from the map shows as 未定義(99).
                Select Case Me.ChainCode
                    Case "0000000000001", "0000000000002"
                        targetRow.Item("CMH_DATA_KIND") = getPSTNDataName(CStr(drSiharai(i).Item("CH_DATA_KIND")))
                    Case Else
                        targetRow.Item("CMH_DATA_KIND") = DataID2DataName(CType(drSiharai(i).Item("CH_DATA_KIND"), String))
                End Select
            End If

            ' Only CH_SR_TYPE 2 is shown as 送信; every other value is shown as 受信.
            If drSiharai(i).Item("CH_SR_TYPE") = 2 Then
                targetRow.Item("CMH_SR_KBN") = "送信"
            Else
                targetRow.Item("CMH_SR_KBN") = "受信"
            End If
            targetRow.Item("CMH_DATA_SIZE") = drSiharai(i).Item("CH_DATA_SIZE")
            targetRow.Item("CMH_CMP_CD") = drSiharai(i).Item("CH_RESULT_CODE")
            ' Only CH_LEVEL 9 is shown as エラー; every other level is shown as 正常.
            If drSiharai(i).Item("CH_LEVEL") = 9 Then
                targetRow.Item("CMH_ERR_KBN") = "エラー"
            Else
                targetRow.Item("CMH_ERR_KBN") = "正常"
            End If
            targetRow.Item("CMH_DATA_FILE") = drSiharai(i).Item("CH_DATA_FILE")
            targetRow.Item("CMH_PROTCOL") = drSiharai(i).Item("CH_PROTOCOL")
            ' Company text is the claim code and the claim name joined by a full-width colon.
            targetRow.Item("CMH_TRI_NM") = drSiharai(i).Item("CH_CLAIM_CD") & "：" & drSiharai(i).Item("CH_CLAIM_NAME")
            targetRow.Item("CMH_EXTRA_TEXT1") = drSiharai(i).Item("CH_EXTRA_TEXT1")

            regCM.Rows.Add(targetRow)
        Next
        _ds.Tables.Add(regCM)

        grdTusin.SetDataBinding(_ds, c_COMMUNICATION_HISTORY)

        If nCount = 0 Then
            grdTusin.ColumnHeadersVisible = False
            lblcomNoHistory.Visible = True
            If ctlRireki.SelectedIndex = 1 Then
            End If
        Else
            grdTusin.ColumnHeadersVisible = True
            lblcomNoHistory.Visible = False
        End If

        dsSiharai = Nothing
        dsSiharai = New DataSet
        drSiharai = Nothing
        strSQL = ""

        '入出力区分
        Dim regIO As DataTable
        Dim targetIOK As DataColumn
        Dim targetIOR As DataRow

        ' Display table for the input/output grid. The five count columns are Int32, and the rest
        ' are strings.
        regIO = New DataTable
        regIO.TableName = c_INOUT_HISTORY

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.Int32")
        targetIOK.ColumnName = "NO"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.String")
        targetIOK.ColumnName = "CMH_ADD_DATE"
        regIO.Columns.Add(targetIOK)


        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.String")
        targetIOK.ColumnName = "DATA_KIND"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.String")
        targetIOK.ColumnName = "INOUT_KBN"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.String")
        targetIOK.ColumnName = "ONLINE_KBN"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.String")
        targetIOK.ColumnName = "ERR_KBN"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.Int32")
        targetIOK.ColumnName = "INPUT_P_COUNT"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.Int32")
        targetIOK.ColumnName = "INPUT_C_COUNT"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.Int32")
        targetIOK.ColumnName = "UPDATE_C_COUNT"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.Int32")
        targetIOK.ColumnName = "ERR_COUNT"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.Int32")
        targetIOK.ColumnName = "RECODE_COUNT"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.String")
        targetIOK.ColumnName = "MSG"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.String")
        targetIOK.ColumnName = "DATA_FILE"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.String")
        targetIOK.ColumnName = "TRI_NM"
        regIO.Columns.Add(targetIOK)

        targetIOK = New DataColumn
        targetIOK.DataType = Type.GetType("System.String")
        targetIOK.ColumnName = "VER"
        regIO.Columns.Add(targetIOK)

        '入出力履歴
        strSQL = "SELECT * FROM INOUT_HISTORY "
        ' Same whole-day window and optional chain filter as the other two queries, applied to
        ' IOH_ADD_DATE.
        strSQL += " WHERE FORMAT(IOH_ADD_DATE,'YYYY/MM/dd') BETWEEN  '" & strDateS & "' AND '" & strDateE & "' "
        If Mode <> 0 Then
            strSQL += "AND IOH_CHAIN_CD='" & Replace(Me.ChainCode, "'", "''") & "' "
        End If


        If HISTORY_DBCTL.OpenDataSet(dsSiharai, c_INOUT_HISTORY, strSQL) = False Then
            MsgBox("SQLの実行に失敗しました" & Chr(13) & Chr(10) & HISTORY_DBCTL.ERR_MSG, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        '2006/10/10 表示順を逆にする
        drSiharai = dsSiharai.Tables(0).Select("", "IOH_NO DESC")
        nCount = 0
        For i = 0 To drSiharai.Length - 1
            nCount += 1
            targetIOR = regIO.NewRow
            targetIOR.Item("NO") = nCount
            targetIOR.Item("CMH_ADD_DATE") = drSiharai(i).Item("IOH_ADD_DATE")
            'データ種が未定義の場合
            If IsDBNull(drSiharai(i).Item("IOH_DATA_KIND")) Then
                targetIOR.Item("DATA_KIND") = DBNull.Value
            Else
                Select Case Me.ChainCode
                    Case "0000000000001", "0000000000002"
                        targetIOR.Item("DATA_KIND") = getPSTNDataName(CStr(drSiharai(i).Item("IOH_DATA_KIND")))
                    Case Else
                        targetIOR.Item("DATA_KIND") = DataID2DataName(CType(drSiharai(i).Item("IOH_DATA_KIND"), String))
                End Select
            End If

            ' IOH_INOUT 1 is shown as 出力, and any other value as 入力.
            If drSiharai(i).Item("IOH_INOUT") = 1 Then
                targetIOR.Item("INOUT_KBN") = "出力"
            Else
                targetIOR.Item("INOUT_KBN") = "入力"
            End If

            ' Values 0, 1 and 2 map to online, CSV file and fixed-length file. Any other value
            ' leaves the column as an empty string.
            If drSiharai(i).Item("IOH_ONLINE") = 0 Then
                targetIOR.Item("ONLINE_KBN") = "オンライン"
            ElseIf drSiharai(i).Item("IOH_ONLINE") = 1 Then
                targetIOR.Item("ONLINE_KBN") = "ＣＳＶファイル"
            ElseIf drSiharai(i).Item("IOH_ONLINE") = 2 Then
                targetIOR.Item("ONLINE_KBN") = "固定長ファイル"
            Else
                targetIOR.Item("ONLINE_KBN") = ""
            End If

            ' Levels 0, 1 and 9 get labels. There is no Case Else, so any other level leaves
            ' ERR_KBN null, and that cell shows the grid's null text.
            Select Case drSiharai(i).Item("IOH_LEVEL")
                Case 0
                    targetIOR.Item("ERR_KBN") = "正常"
                Case 1
                    targetIOR.Item("ERR_KBN") = "一部エラー"
                Case 9
                    targetIOR.Item("ERR_KBN") = "エラー"
            End Select

            ' These targets are Int32 columns, so the history counts must convert to integers.
            targetIOR.Item("INPUT_P_COUNT") = drSiharai(i).Item("IOH_INPUT_P_COUNT")
            targetIOR.Item("INPUT_C_COUNT") = drSiharai(i).Item("IOH_INPUT_C_COUNT")
            targetIOR.Item("UPDATE_C_COUNT") = drSiharai(i).Item("IOH_UPDATE_C_COUNT")
            targetIOR.Item("ERR_COUNT") = drSiharai(i).Item("IOH_ERROR_C_COUNT")
            ' RECODE_COUNT, headed as the input record count, is filled from IOH_DATA_LENGTH.
            targetIOR.Item("RECODE_COUNT") = drSiharai(i).Item("IOH_DATA_LENGTH")
            targetIOR.Item("MSG") = drSiharai(i).Item("IOH_MESSAGE")
            targetIOR.Item("DATA_FILE") = drSiharai(i).Item("IOH_DATA_FILE")
            targetIOR.Item("TRI_NM") = drSiharai(i).Item("IOH_CLAIM_CD") & "：" & drSiharai(i).Item("IOH_CLAIM_NAME")
            targetIOR.Item("VER") = drSiharai(i).Item("IOH_EXTRA_TEXT1")

            regIO.Rows.Add(targetIOR)
        Next

        _ds.Tables.Add(regIO)
        grdInOut.SetDataBinding(_ds, c_INOUT_HISTORY)

        ' Shows or hides the input/output no-history label and header in the same way as the other
        ' two grids.
        If nCount = 0 Then
            grdInOut.ColumnHeadersVisible = False
            lblInOutNoHistory.Visible = True
            If ctlRireki.SelectedIndex = 1 Then
            End If
        Else
            grdInOut.ColumnHeadersVisible = True
            lblInOutNoHistory.Visible = False
        End If

        dsSiharai = Nothing
        dsSiharai = New DataSet
        drSiharai = Nothing
        strSQL = ""

    End Sub


    ''' <summary>
    ''' ツールバーボタンの処理（検索／画面の終了）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                            Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Two toolbars share this handler, and the sender's control Name decides which one fired.
        ' Renaming either control in the designer stops its branch from running.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                ' Only the first button of the main toolbar is handled. It searches again with the
                ' current picker dates.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    Case 0
                        LPSetData()

                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Returns the mapped name, or 未定義(id) when the id is not a key. Keys must match the DATA_ID
    ''' text exactly, so "01" and "1" are different entries.
    ''' </summary>
    Private Function DataID2DataName(ByVal strDataID As String) As String
        Try
            Dim rev As String
            If g_dataIDHash.Contains(strDataID) Then
                rev = CType(g_dataIDHash(strDataID), String)
            Else
                rev = "未定義(" & strDataID & ")"
            End If
            Return rev
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Builds the DATA_ID to VALUE map from the SYSTEM_DATA_ID table of IT2System.xml under
    ''' strXmlDir. Every failure is rethrown as one read-error message naming the file, without the
    ''' inner exception. That includes a missing file, a missing table, and a repeated DATA_ID that
    ''' Hashtable.Add rejects.
    ''' </summary>
    Private Function readDataID() As Hashtable
        Dim rev As New Hashtable
        Try
            Dim xmlBuff As New DataSet
            If Not System.IO.File.Exists(System.IO.Path.Combine(strXmlDir, DataIDXml)) Then
                Throw New Exception("基本データＩＤ情報ファイルが存在しません。FILE=" & DataIDXml)
            End If
            xmlBuff.ReadXml(System.IO.Path.Combine(strXmlDir, DataIDXml))

            ' If the file has no SYSTEM_DATA_ID table, Tables returns Nothing and this Select
            ' fails into the catch below.
            For Each drw As DataRow In xmlBuff.Tables(c_SYSTEM_DATA_ID).Select("", c_DATA_ID)
                Dim key As String = drw(c_DATA_ID).ToString
                Dim val As Object = drw(c_VALUE)
                rev.Add(key, val)
            Next

        Catch ex As Exception
            Throw New Exception("基本データＩＤ情報ファイル読込エラー。FILE=" & DataIDXml)
        End Try
        Return rev
    End Function

    ''' <summary>
    ''' Reads strXmlDir\ChainCode\CommProcInfo.xml into xmlPSTNDs. A missing file is not an error;
    ''' the set stays empty and every later lookup gives 未定義.
    ''' </summary>
    Private Sub readPSTNDataID()
        Try
            Dim xmlPath As String = System.IO.Path.Combine(System.IO.Path.Combine(strXmlDir, ChainCode), "CommProcInfo.xml")
            ' Created before the existence check, so xmlPSTNDs is not Nothing after this runs even
            ' when the file is absent.
            Me.xmlPSTNDs = New DataSet
            If Not File.Exists(xmlPath) Then
                Return
            End If
            Me.xmlPSTNDs.ReadXml(xmlPath)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the DATA_NAME of a COMM_FILE_INFO row whose DATA_ID equals dataID. A missing table,
    ''' a failed Select, no match or any other error all give 未定義(dataID), so this never throws into
    ''' the row loops of LPSetData.
    ''' </summary>
    Private Function getPSTNDataName(ByVal dataID As String) As String
        Try
            Dim rows() As DataRow = Nothing
            Dim rev As String = String.Empty
            Try
                ' Quotes in the id are doubled inside the filter literal. All matching rows share
                ' the same DATA_ID, so the sort does not decide which one comes first.
                rows = Me.xmlPSTNDs.Tables("COMM_FILE_INFO").Select("DATA_ID='" & Replace(dataID, "'", "''") & "'", c_DATA_ID)
            Catch ex As System.Exception
            End Try
            If rows Is Nothing Then
                rev = "未定義(" & dataID & ")"
            Else
                If rows.Length = 0 Then
                    rev = "未定義(" & dataID & ")"
                Else
                    ' ToString turns a null DATA_NAME into an empty string.
                    rev = rows(0)("DATA_NAME").ToString
                End If
            End If
            Return rev
        Catch ex As Exception
            Return "未定義(" & dataID & ")"
        End Try
    End Function

#Region "       キー定義                    "
    ''' <summary>
    ''' キー定義
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
    ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Try

            ' KeyPreview is turned off while a key is handled and set back in Finally, so it is
            ' True after every call on every path.
            KeyPreview = False

            Select Case keyData

                Case Keys.F3        '照会（検索）ボタン
                    ' F3 searches again, the same as the toolbar's first button.
                    LPSetData()
                    Return True

                ' F4 and F10 are marked handled with no action, so they do not reach the controls.
                Case Keys.F4        '新規ボタン
                    Return True

                Case Keys.F10       '確定ボタン
                    Return True

                Case Keys.F12       '閉じるボタン
                    Me.Close()
                    Return True

                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)

            End Select

        Catch ex As Exception

            ' An exception from LPSetData or Close is shown here with its stack trace, and the key
            ' handler does not rethrow it. The function then returns False, because no Return ran.
            MsgBox("画面処理に失敗しました" & Chr(13) & Chr(10) & ex.Message & Chr(13) & Chr(10) & ex.StackTrace, _
                    MsgBoxStyle.Critical, Text)

        Finally

            KeyPreview = True

        End Try

    End Function

#End Region

End Class
