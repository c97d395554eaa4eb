' Shows the send and receive definitions held in a clsNeoSetInfo as a grid, one row per data ID.
' On load, makeDataView first builds a DataGridTableStyle for the six columns of DataTable1.
' setDisplay then fills DataTable1 from NeoInfo, send definitions first and receive definitions
' after. It binds DataGrid1 through DataView1. Only the constructor that takes a clsNeoSetInfo
' sets NeoInfo, and setDisplay needs it.
Imports System.ComponentModel

Partial Public Class frmNeoDataSettingForITRN

    ''' <summary>
    ''' Set by the second constructor and read in setDisplay to list the data IDs and fetch each
    ''' definition.
    ''' </summary>
    Private NeoInfo As clsNeoSetInfo
    Private WithEvents dbgridTxt1 As ExDataGridColorTextColumn
    Private WithEvents dbgridTxt2 As ExDataGridColorTextColumn
    Private WithEvents dbgridTxt3 As ExDataGridColorTextColumn
    Private WithEvents dbgridTxt4 As ExDataGridColorTextColumn
    Private WithEvents dbgridDdl1 As ExDataGridDropDownList
    Private WithEvents dbgridDdl2 As ExDataGridDropDownList
    ''' <summary>
    ''' Built once in makeDataView and added to DataGrid1. A DataGrid applies a table style only to
    ''' a bound table whose name equals its MappingName.
    ''' </summary>
    Private ts As DataGridTableStyle

    Public Sub New()
        MyBase.New()
        'Windows フォーム デザイナでこの呼び出しが必要です。
        InitializeComponent()
    End Sub

    Public Sub New(ByRef paraNeoInfo As clsNeoSetInfo)
        MyBase.New()
        'Windows フォーム デザイナでこの呼び出しが必要です。
        InitializeComponent()
        ' The field refers to the caller's object, so setDisplay reads its definitions as they
        ' stand when the form loads.
        NeoInfo = paraNeoInfo
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' The handler never checks which button was pressed, so any toolbar button closes the
        ' form.
        Me.Close()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            ' The style must be registered before setDisplay binds the data, so the grid picks it
            ' up when the table is shown. Either helper rethrows its exception to this handler,
            ' which reports it in a message box titled with the form caption.
            makeDataView()
            setDisplay()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub makeDataView()
        Try
            '' table style
            ts = New DataGridTableStyle
            ' Must match the name of the table bound in setDisplay, or the grid falls back to
            ' default columns.
            ts.MappingName = "DataTable1"

            '' dataid
            dbgridTxt2 = New ExDataGridColorTextColumn
            ' Column1 to Column6 are filled in setDisplay with the ID, FormatType, DocumentType,
            ' BMSversion, the use flag and the direction.
            dbgridTxt2.MappingName = "Column1"
            dbgridTxt2.ReadOnly = True
            dbgridTxt2.NullText = ""
            dbgridTxt2.HeaderText = "データID"
            dbgridTxt2.Width = 100
            ts.GridColumnStyles.Add(dbgridTxt2)

            '' FormatType
            dbgridTxt3 = New ExDataGridColorTextColumn
            dbgridTxt3.MappingName = "Column2"
            dbgridTxt3.ReadOnly = True
            dbgridTxt3.NullText = ""
            dbgridTxt3.HeaderText = "FormatType"
            dbgridTxt3.Width = 140
            ts.GridColumnStyles.Add(dbgridTxt3)

            '' DocumentType
            dbgridTxt4 = New ExDataGridColorTextColumn
            dbgridTxt4.MappingName = "Column3"
            dbgridTxt4.ReadOnly = True
            dbgridTxt4.NullText = ""
            dbgridTxt4.HeaderText = "DocumentType"
            dbgridTxt4.Width = 140
            ts.GridColumnStyles.Add(dbgridTxt4)

            '' BMSversion
            ' combo dataTable
            Dim tblCombo1 As DataTable = New DataTable("ComboBox")
            tblCombo1.Columns.Add("DisplayMember1", GetType(String))
            tblCombo1.Columns.Add("ValueMember1", GetType(String))
            ' Display text and stored value are identical, so the cell stores the chosen version
            ' string as shown.
            tblCombo1.Rows.Add(New Object() {"1.1", "1.1"})
            tblCombo1.Rows.Add(New Object() {"1.3", "1.3"})

            ' combo column
            dbgridDdl1 = New ExDataGridDropDownList(tblCombo1.DefaultView, "DisplayMember1", "ValueMember1")
            dbgridDdl1.NullText = ""
            dbgridDdl1.MappingName = "Column4"
            dbgridDdl1.HeaderText = "BMSversion"
            dbgridDdl1.Width = 80
            ts.GridColumnStyles.Add(dbgridDdl1)

            '' 使用有無
            ' combo dataTable
            Dim tblCombo2 As DataTable = New DataTable("ComboBox")
            tblCombo2.Columns.Add("DisplayMember2", GetType(String))
            ' The value column is Boolean, which matches the True that setDisplay writes into
            ' Column5. With a single row, "する" is the only choice offered.
            tblCombo2.Columns.Add("ValueMember2", GetType(Boolean))
            tblCombo2.Rows.Add(New Object() {"する", True})

            ' combo column
            dbgridDdl2 = New ExDataGridDropDownList(tblCombo2.DefaultView, "DisplayMember2", "ValueMember2")
            dbgridDdl2.NullText = ""
            dbgridDdl2.MappingName = "Column5"
            dbgridDdl2.HeaderText = "利用有無"
            dbgridDdl2.Width = 65
            ts.GridColumnStyles.Add(dbgridDdl2)

            '' 送受信
            dbgridTxt1 = New ExDataGridColorTextColumn
            ' Added last, so the direction column shows at the right edge even though setDisplay
            ' writes it right after the ID.
            dbgridTxt1.MappingName = "Column6"
            dbgridTxt1.ReadOnly = True
            dbgridTxt1.NullText = ""
            dbgridTxt1.HeaderText = "送受信"
            dbgridTxt1.Width = 60
            ts.GridColumnStyles.Add(dbgridTxt1)

            '' style setting
            ts.RowHeadersVisible = False
            ts.HeaderBackColor = Color.Teal
            ts.HeaderForeColor = Color.White
            ts.GridLineStyle = DataGridLineStyle.Solid
            ts.GridLineColor = Color.Gray
            ts.AlternatingBackColor = Color.LightGreen
            DataGrid1.TableStyles.Add(ts)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub setDisplay()
        Try
            Dim arrDataID As ArrayList = New ArrayList
            Dim sendDef As CylaNor.clsNeoSetInfo.SEND_DEFINE
            Dim rcvDef As CylaNor.clsNeoSetInfo.RECEIVE_DEFINE
            Dim dr As DataRow

            ''----------------------------------------------------------------
            '' 送信定義情報
            ''----------------------------------------------------------------
            arrDataID = NeoInfo.getSendDataIDAll

            '' 定義情報なし時は処理しない
            If arrDataID.Count <> 0 Then
                For Each sndDataID As String In arrDataID
                    ' get sendDef
                    sendDef = NeoInfo.getSendDefine(sndDataID)

                    ' set value of current record
                    dr = DataTable1.NewRow()
                    ' The lowercase "column1" still resolves to Column1, because
                    ' DataColumnCollection falls back to a case-insensitive name match when no
                    ' exact match exists.
                    dr.Item("column1") = sndDataID
                    dr.Item("column6") = "送信"

                    dr.Item("column2") = sendDef.FormatType
                    dr.Item("column3") = sendDef.DocumentType
                    dr.Item("column4") = sendDef.BMSversion
                    dr.Item("column5") = True           ' まだ「False」を設定する機能は無い

                    ' to DataTable
                    DataTable1.Rows.Add(dr)
                Next
            End If

            ''----------------------------------------------------------------
            '' 受信定義情報
            ''----------------------------------------------------------------
            arrDataID = NeoInfo.getReceiveDataIDAll

            '' 定義情報なし時は処理しない
            If arrDataID.Count <> 0 Then
                For Each rcvDataID As String In arrDataID
                    ' get rcvDef
                    rcvDef = NeoInfo.getReceiveDefine(rcvDataID)

                    ' set value of current record
                    dr = DataTable1.NewRow()
                    dr.Item("column1") = rcvDataID
                    dr.Item("column6") = "受信"

                    dr.Item("column2") = rcvDef.FormatType
                    dr.Item("column3") = rcvDef.DocumentType
                    dr.Item("column4") = rcvDef.BMSversion
                    dr.Item("column5") = True           ' まだ「False」を設定する機能は無い

                    ' to DataTable
                    DataTable1.Rows.Add(dr)
                Next
            End If

            '' データセット設定
            DataView1.Table = DataTable1

            '' データバインド
            DataGrid1.DataSource = DataView1

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

End Class
